' Keeps a queue of sales invoice headers in COLA_VENTAS_FACTURAS, each keyed by the current
' REGISTRO_CUIT, a local number and a per-local REGISTRO counter, together with their child rows.
' INSERT writes a header in the Pendiente queue state and then hands items, associated vouchers,
' taxes, errors, delivery notes, orders and linked invoices to the matching oCOLA_* helpers under
' the caller's transaction; UPDATE rewrites a header, applies the voucher sign and replaces most
' children, and INSERT_FROM_BORRADOR_VENTAS_FACTURAS loads a draft and funnels it through INSERT.
' Soft deletion flips BORRADO and the queue state, DELETE removes the header and its child tables,
' and the SELECT helpers read single fields or count pending rows. Marker values
' (Integer.MinValue, Short.MinValue, Date.MinValue, and 0 for some small types) travel in place of
' missing values and are turned into NULL just before each write.
Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

Public Class oCOLA_VENTAS_FACTURAS

    ''' <summary>
    ''' Listing query: every queue column plus descriptions from the type and tenant tables, each
    ''' joined with LEFT JOIN so a row survives an unmatched code; tenant tables also match on
    ''' REGISTRO_CUIT. TEXTO_BUSCAR concatenates the searchable fields into one string, zero-padding
    ''' the point of sale to 5 and the number to 8 digits: NUMERO1 3 and NUMERO2 1234 give '00003'
    ''' and '00001234'. Parts not wrapped in ISNULL, such as NOMBRE or the document type
    ''' description, make the whole TEXTO_BUSCAR NULL under SQL Server's default null concatenation
    ''' when they are NULL.
    ''' </summary>
    Private Shared _sQL As String = _
         "SELECT " & vbCrLf & _
         "       COLA_VENTAS_FACTURAS.*, " & vbCrLf & _
         "       ISNULL(LTRIM(STR(COLA_VENTAS_FACTURAS.NUMERO_CLIENTE)), '') + COLA_VENTAS_FACTURAS.NOMBRE + TIPOS_DOCUMENTO.DESCRIPCION + ISNULL(COLA_VENTAS_FACTURAS.NUMERO_DOCUMENTO, '') + ISNULL(TIPOS_PROVINCIA.NOMBRE, '') + COLA_VENTAS_FACTURAS.DESCRIPCION + TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION + TIPOS_CONDICION_VENTA.DESCRIPCION + RIGHT('00000' + LTRIM(STR(COLA_VENTAS_FACTURAS.NUMERO1)), 5) + RIGHT('00000000' + LTRIM(STR(COLA_VENTAS_FACTURAS.NUMERO2)), 8) + TIPOS_COMPROBANTE.DESCRIPCION  AS TEXTO_BUSCAR, " & vbCrLf & _
         "       STR(COLA_VENTAS_FACTURAS.NUMERO_LOCAL) + '-' + STR(COLA_VENTAS_FACTURAS.REGISTRO) AS CLAVE_UNICA, " & vbCrLf & _
         "       TABLA_CLIENTES.NOMBRE AS NOMBRE_CLIENTE, " & vbCrLf & _
         "       TIPOS_COMPROBANTE.TIPO_AFIP, " & vbCrLf & _
         "       TIPOS_COMPROBANTE.DESCRIPCION AS DESCRIPCION_TIPO_COMPROBANTE, " & vbCrLf & _
         "       TIPOS_COMPROBANTE.DESCRIPCION_CORTA AS DESCRIPCION_CORTA_TIPO_COMPROBANTE, " & vbCrLf & _
         "       TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, " & vbCrLf & _
         "       TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION_CORTA AS DESCRIPCION_CORTA_CONDICION_IVA, " & vbCrLf & _
         "       TIPOS_CONDICION_IVA_CLIENTES.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, " & vbCrLf & _
         "       TIPOS_CONCEPTO_FE.DESCRIPCION AS DESCRIPCION_TIPO_CONCEPTO_FE, " & vbCrLf & _
         "       TIPOS_CONDICION_VENTA.DESCRIPCION AS DESCRIPCION_CONDICION_VENTA, " & vbCrLf & _
         "       TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, " & vbCrLf & _
         "       TIPOS_ESTADO_COLA.DESCRIPCION AS DESCRIPCION_TIPO_ESTADO_COLA," & vbCrLf & _
         "       TABLA_VENDEDORES.NOMBRE AS NOMBRE_VENDEDOR, " & vbCrLf & _
         "       TABLA_CAJAS.DESCRIPCION AS DESCRIPCION_CAJA, " & vbCrLf & _
         "       TABLA_UNIDADES_NEGOCIO.DESCRIPCION AS DESCRIPCION_UNIDAD_NEGOCIO  " & vbCrLf & _
         "       FROM COLA_VENTAS_FACTURAS  " & vbCrLf & _
         "       LEFT JOIN TABLA_CLIENTES ON TABLA_CLIENTES.REGISTRO_CUIT = COLA_VENTAS_FACTURAS.REGISTRO_CUIT AND TABLA_CLIENTES.NUMERO = COLA_VENTAS_FACTURAS.NUMERO_CLIENTE  " & vbCrLf & _
         "       LEFT JOIN TIPOS_COMPROBANTE ON TIPOS_COMPROBANTE.TIPO = COLA_VENTAS_FACTURAS.TIPO_COMPROBANTE  " & vbCrLf & _
         "       LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = COLA_VENTAS_FACTURAS.TIPO_DOCUMENTO  " & vbCrLf & _
         "       LEFT JOIN TIPOS_CONDICION_IVA_CLIENTES ON TIPOS_CONDICION_IVA_CLIENTES.TIPO = COLA_VENTAS_FACTURAS.CONDICION_IVA  " & vbCrLf & _
         "       LEFT JOIN TIPOS_CONDICION_VENTA ON TIPOS_CONDICION_VENTA.TIPO = COLA_VENTAS_FACTURAS.CONDICION_VENTA  " & vbCrLf & _
         "       LEFT JOIN TIPOS_CONCEPTO_FE ON TIPOS_CONCEPTO_FE.TIPO = COLA_VENTAS_FACTURAS.TIPO_CONCEPTO_FE  " & vbCrLf & _
         "       LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = COLA_VENTAS_FACTURAS.CODIGO_PROVINCIA  " & vbCrLf & _
         "       LEFT JOIN TIPOS_ESTADO_COLA ON TIPOS_ESTADO_COLA.TIPO = COLA_VENTAS_FACTURAS.TIPO_ESTADO_COLA " & vbCrLf & _
         "       LEFT JOIN TABLA_VENDEDORES ON TABLA_VENDEDORES.REGISTRO_CUIT = COLA_VENTAS_FACTURAS.REGISTRO_CUIT AND TABLA_VENDEDORES.NUMERO = COLA_VENTAS_FACTURAS.NUMERO_VENDEDOR  " & vbCrLf & _
         "       LEFT JOIN TABLA_CAJAS ON TABLA_CAJAS.REGISTRO_CUIT = COLA_VENTAS_FACTURAS.REGISTRO_CUIT AND TABLA_CAJAS.NUMERO = COLA_VENTAS_FACTURAS.NUMERO_CAJA  " & vbCrLf & _
         "       LEFT JOIN TABLA_PUNTOS_VENTA ON TABLA_PUNTOS_VENTA.REGISTRO_CUIT = COLA_VENTAS_FACTURAS.REGISTRO_CUIT AND TABLA_PUNTOS_VENTA.NUMERO = COLA_VENTAS_FACTURAS.NUMERO1  " & vbCrLf & _
         "       LEFT JOIN TABLA_UNIDADES_NEGOCIO ON TABLA_UNIDADES_NEGOCIO.REGISTRO_CUIT = COLA_VENTAS_FACTURAS.REGISTRO_CUIT AND TABLA_UNIDADES_NEGOCIO.NUMERO = COLA_VENTAS_FACTURAS.NUMERO_UNIDAD_NEGOCIO"

    ''' <summary>
    ''' Because _sQL is Shared, a value set here replaces the query for every later reader in the
    ''' process. Rows the default text returns carry CLAVE_UNICA, STR of the local, a dash and STR
    ''' of the registro; STR right-aligns in 10 characters, so local 1 and registro 57 give '
    ''' 1-        57'. The key is unique within one REGISTRO_CUIT, matching the primary key without
    ''' its first column.
    ''' </summary>
    Public Shared Property SQL() As String
        Get
            Return _sQL
        End Get
        Set(value As String)
            _sQL = value
        End Set
    End Property
    ''' <summary>
    ''' Creates the queue table inside the caller's transaction, running the DDL on trs.Connection
    ''' so it commits or rolls back with the caller's other work. The primary key (REGISTRO_CUIT,
    ''' NUMERO_LOCAL, REGISTRO) is the key every other method here uses to address one invoice;
    ''' NUMERO_LOCAL is declared without NULL or NOT NULL, so the key makes it NOT NULL. If the
    ''' table already exists SQL Server raises an error, which ExecuteNonQuery throws to the caller.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        Dim sSQL As String

        ' Column types bound what the write methods may send: TINYINT fields such as NUMERO_LOCAL,
        ' HOJA and NUMERO_UNIDAD_NEGOCIO hold 0 to 255, SMALLINT codes hold -32768 to 32767, and
        ' MONEY amounts keep four decimal places.
        sSQL = "" & vbCrLf & _
         "         CREATE TABLE COLA_VENTAS_FACTURAS ( " & vbCrLf & _
         "         REGISTRO_CUIT INT NOT NULL,  " & vbCrLf & _
         "         NUMERO_LOCAL TINYINT,  " & vbCrLf & _
         "         REGISTRO INTEGER NOT NULL,  " & vbCrLf & _
         "         REGISTRO_PRIMER_EJEMPLAR INT,  " & vbCrLf & _
         "         TIPO_FORMA_EMISION TINYINT,  " & vbCrLf & _
         "         TIPO_REGIMEN_FACTURACION TINYINT,  " & vbCrLf & _
         "         TIPO_INTERNO TINYINT,  " & vbCrLf & _
         "         CONDICION_IVA_EMPRESA TINYINT,  " & vbCrLf & _
         "         FECHA DATETIME,  " & vbCrLf & _
         "         TIPO_COMPROBANTE SMALLINT,  " & vbCrLf & _
         "         LETRA NVARCHAR(1),  " & vbCrLf & _
         "         NUMERO1 INT,  " & vbCrLf & _
         "         NUMERO2 INT,  " & vbCrLf & _
         "         NUMERO2_HASTA INT,  " & vbCrLf & _
         "         NUMERO_LOCAL_FACTURA TINYINT,  " & vbCrLf & _
         "         REGISTRO_FACTURA INT,  " & vbCrLf & _
         "         REGISTRO_PRESUPUESTO INT,  " & vbCrLf & _
         "         NUMERO_CLIENTE INT,  " & vbCrLf & _
         "         NOMBRE NVARCHAR(50),  " & vbCrLf & _
         "         TIPO_DOCUMENTO SMALLINT,  " & vbCrLf & _
         "         NUMERO_DOCUMENTO NVARCHAR(15),  " & vbCrLf & _
         "         CONDICION_IVA TINYINT,  " & vbCrLf & _
         "         CALLE NVARCHAR(50),  " & vbCrLf & _
         "         NUMERO_CASA NVARCHAR(6),  " & vbCrLf & _
         "         PISO NVARCHAR(5),  " & vbCrLf & _
         "         DPTO NVARCHAR(5),  " & vbCrLf & _
         "         LOCALIDAD NVARCHAR(50),  " & vbCrLf & _
         "         CP NVARCHAR(5),  " & vbCrLf & _
         "         CODIGO_PROVINCIA SMALLINT,  " & vbCrLf & _
         "         MAIL NVARCHAR(255),  " & vbCrLf & _
         "         CONDICION_VENTA TINYINT,  " & vbCrLf & _
         "         TIPO_CONCEPTO_FE TINYINT,  " & vbCrLf & _
         "         FECHA_DESDE DATETIME,  " & vbCrLf & _
         "         FECHA_HASTA DATETIME,  " & vbCrLf & _
         "         FECHA_VENCE DATETIME,  " & vbCrLf & _
         "         PORCENTAJE_DESCUENTO REAL,  " & vbCrLf & _
         "         IMPORTE_DESCUENTO MONEY,  " & vbCrLf & _
         "         IMPORTE_GRAVADO MONEY,  " & vbCrLf & _
         "         IMPORTE_EXENTO MONEY,  " & vbCrLf & _
         "         IMPORTE_NO_GRAVADO MONEY,  " & vbCrLf & _
         "         IMPORTE_IVA MONEY,  " & vbCrLf & _
         "         IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO MONEY,  " & vbCrLf & _
         "         IMPORTE_PERCEPCION_IVA MONEY,  " & vbCrLf & _
         "         IMPORTE_PERCEPCION_IIBB MONEY,  " & vbCrLf & _
         "         IMPORTE_PERCEPCION_MUNICIPAL MONEY,  " & vbCrLf & _
         "         IMPORTE_IMPUESTOS_INTERNOS MONEY,  " & vbCrLf & _
         "         IMPORTE_IMPUESTO_ICLYGN MONEY,  " & vbCrLf & _
         "         IMPORTE_IMPUESTO_TH MONEY,  " & vbCrLf & _
         "         IMPORTE_TASA_FORESTAL MONEY,  " & vbCrLf & _
         "         IMPORTE_OTROS_TRIBUTOS MONEY,  " & vbCrLf & _
         "         IMPORTE_TOTAL MONEY,  " & vbCrLf & _
         "         IMPORTE_CONTADO MONEY,  " & vbCrLf & _
         "         REDONDEO_CONTABLE MONEY,  " & vbCrLf & _
         "         REDONDEO_FISCAL MONEY,  " & vbCrLf & _
         "         CODIGO_PERCEPCION_IVA SMALLINT,  " & vbCrLf & _
         "         CODIGO_PERCEPCION_IIBB SMALLINT,  " & vbCrLf & _
         "         CODIGO_PERCEPCION_MUNICIPAL SMALLINT,  " & vbCrLf & _
         "         DESCRIPCION NVARCHAR(200),  " & vbCrLf & _
         "         NUMERO_VENDEDOR INT,  " & vbCrLf & _
         "         TIPO_CONTROL_ENTREGA TINYINT,  " & vbCrLf & _
         "         NUMERO_ALMACEN SMALLINT,  " & vbCrLf & _
         "         IMPORTE_PAGADO MONEY,  " & vbCrLf & _
         "         IMPORTE_OTROS_CREDITOS MONEY,  " & vbCrLf & _
         "         NUMERO_CAEI NVARCHAR(20),  " & vbCrLf & _
         "         FECHA_VENCE_CAEI DATETIME,  " & vbCrLf & _
         "         FE_FECHA_MAIL DATE,  " & vbCrLf & _
         "         FE_CODIGO_CFNC08 BIT,  " & vbCrLf & _
         "         FE_CODIGO_CFNC09 BIT,  " & vbCrLf & _
         "         FE_CODIGO_CFNC10 BIT,  " & vbCrLf & _
         "         HOJA TINYINT,  " & vbCrLf & _
         "         HOJAS TINYINT,  " & vbCrLf & _
         "         NUMERO_CAJA SMALLINT,  " & vbCrLf & _
         "         NUMERO_CIERRE_CAJA INT,  " & vbCrLf & _
         "         INCOBRABLE BIT,  " & vbCrLf & _
         "         TIPO_ESTADO_FACTURA_CREDITO TINYINT,  " & vbCrLf & _
         "         ANULADO BIT,  " & vbCrLf & _
         "         FECHA_ANULADO DATE,  " & vbCrLf & _
         "         TIPO_MONEDA TINYINT,  " & vbCrLf & _
         "         COTIZACION_MONEDA MONEY,  " & vbCrLf & _
         "         TIPO_COBRANZA_FACTURA_CREDITO TINYINT,  " & vbCrLf & _
         "         NUMERO_UNIDAD_NEGOCIO TINYINT,  " & vbCrLf & _
         "         NUMERO_ESTABLECIMIENTO SMALLINT,  " & vbCrLf & _
         "         CODIGO_ESTADO SMALLINT,  " & vbCrLf & _
         "         VENDEDOR_NUMERO_PROVEEDOR INTEGER,  " & vbCrLf & _
         "         VENDEDOR_IMPORTE_TOTAL MONEY,  " & vbCrLf & _
         "         VENDEDOR_IMPORTE_FACTURADO MONEY,  " & vbCrLf & _
         "         BORRADO BIT," & vbCrLf & _
         "         F_ALTA DATETIME,  " & vbCrLf & _
         "         F_MODI DATETIME,  " & vbCrLf & _
         "         F_BORR DATETIME,  " & vbCrLf & _
         "         USUARIO NVARCHAR(30),  " & vbCrLf & _
         "         TERMINAL NVARCHAR(50), " & vbCrLf & _
         "         FLAG_ARCHIVAR BIT,  " & vbCrLf & _
         "         NUMERO_TRANSMISION INT,  " & vbCrLf & _
         "         VER NVARCHAR(20)," & vbCrLf & _
         "         TIPO_ESTADO_COLA TINYINT, " & vbCrLf & _
         "         CONSTRAINT PK_COLA_VENTAS_FACTURAS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))" & vbCrLf & _
         "         "

        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub
    ''' <summary>
    ''' Writes one queued invoice and all its child rows through trs and returns the REGISTRO it
    ''' used. The caller owns trs and decides commit or rollback; the only commit inside is the
    ''' central-database transaction for delivery notes. Pass registro to reuse a known number, or
    ''' leave it Nothing to take the next free one for this CUIT and local. Many scalar parameters
    ''' accept a marker (Integer.MinValue, Short.MinValue, Date.MinValue, 0, or Nothing/DBNull for
    ''' the Object ones) that is stored as NULL.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlTransaction, _
                        ByVal tipo_regimen_facturacion As TiposRegimenFacturacionENUM, _
                        ByVal tipo_forma_emision As TiposFormaEmisionFacturaENUM, _
                        ByVal fecha As Date, _
                        ByVal tipo_comprobante As Short, _
                        ByVal letra As String, _
                        ByVal Numero1 As Integer, _
                        ByVal numero2 As Integer, _
                        ByVal numero2_hasta As Integer, _
                        ByVal numero_cliente As Object, _
                        ByVal condicion_iva As TiposCondicionIVAClientesENUM, _
                        ByVal tipo_documento As Short, _
                        ByVal numero_documento As String, _
                        ByVal nombre As String, _
                        ByVal calle As String, _
                        ByVal numero_casa As String, _
                        ByVal piso As String, _
                        ByVal dpto As String, _
                        ByVal localidad As String, _
                        ByVal cp As String, _
                        ByVal codigo_provincia As Short, _
                        ByVal mail As String, _
                        ByVal tipo_condicion_venta As TiposCondicionVentaENUM, _
                        ByVal tipo_concepto_fe As TiposConceptoFacturaVentaENUM, _
                        ByVal fecha_desde As Object, _
                        ByVal fecha_hasta As Object, _
                        ByVal fecha_vence As Object, _
                        ByVal porcentaje_descuento As Decimal, _
                        ByVal importe_descuento As Decimal, _
                        ByVal importe_gravado As Decimal, _
                        ByVal importe_exento As Decimal, _
                        ByVal importe_no_gravado As Decimal, _
                        ByVal importe_iva As Decimal, _
                        ByVal importe_impuestos_internos As Decimal, _
                        ByVal importe_impuesto_iclygn As Decimal, _
                        ByVal importe_impuesto_th As Decimal, _
                        ByVal importe_percepcion_iva_no_categorizado As Decimal, _
                        ByVal importe_percepcion_iva As Decimal, _
                        ByVal importe_percepcion_iibb As Decimal, _
                        ByVal importe_percepcion_municipal As Decimal, _
                        ByVal importe_tasa_forestal As Decimal, _
                        ByVal importe_otros_tributos As Decimal, _
                        ByVal importe_total As Decimal, _
                        ByVal importe_contado As Decimal, _
                        ByVal redondeo_contable As Decimal, _
                        ByVal redondeo_fiscal As Decimal, _
                        ByVal descripcion As String, _
                        ByVal numero_vendedor As Integer, _
                        ByVal tipo_control_entrega As TiposControlEntregaFacturaVentaENUM, _
                        ByVal numero_almacen As Short, _
                        ByVal numero_caei As String, _
                        ByVal fecha_vence_caei As Object, _
                        ByVal importe_pagado As Decimal, _
                        ByVal importe_otros_creditos As Decimal, _
                        ByVal numero_caja As Short, _
                        ByVal numero_cierre_caja As Integer, _
                        ByVal numero_local_factura_nc As Byte, _
                        ByVal registro_factura_nc As Object, _
                        ByVal registro_presupuesto As Object, _
                        ByVal hoja As Byte, _
                        ByVal hojas As Byte, _
                        ByVal registro_primer_ejemplar As Integer, _
                        ByVal numero_unidad_negocio As Byte, _
                        ByVal numero_establecimiento As Short, _
                        ByVal tipo_moneda As TiposMonedaENUM, _
                        ByVal cotizacion_moneda As Decimal, _
                        ByVal tipo_cobranza_factura_credito As TiposCobranzaFacturaCreditoENUM, _
                        ByVal anulado As Boolean, _
                        ByVal dsVENTAS_FACTURAS As DataSetVENTAS_FACTURAS, _
                        ByVal dtVENTAS_FACTURAS_ERRORES As DataTable, _
                        ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, _
                        ByVal RetencionSufridaIVA As TRetencionSufridaIVA, _
                        Optional registro As Object = Nothing, _
                        Optional ByVal ProductVersion As String = Nothing _
                        ) As Integer

        Dim registro_asiento As Integer
        ' Filled from TABLA_CUITS below; the caller never supplies the company's own VAT
        ' condition.
        Dim condicion_iva_empresa As TiposCondicionIvaEmpresasENUM

        ' A non-Nothing registro is used verbatim, so if a row with that CUIT, local and registro
        ' already exists the primary key rejects the INSERT.
        If registro Is Nothing Then

            ' The next number is the highest REGISTRO for this CUIT and local plus one, so an
            ' empty queue starts at 1. The lookup runs through trs and is locked until it ends.
            Using mCmd As SqlCommand = New SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM COLA_VENTAS_FACTURAS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
                mCmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                mCmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
                ' With a current maximum of 56 the new invoice gets 57. The boxed Integer now held
                ' in registro is what the header, every child row and the return value share.
                registro = CInt(mCmd.ExecuteScalar) + 1
            End Using

        End If

        ' Reads the company's VAT condition for the current CUIT within trs. ExecuteScalar gives
        ' Nothing when TABLA_CUITS has no such row, which VB converts to the enum's zero value; a
        ' NULL CONDICION_IVA would fail the implicit conversion.
        Using cmd2 As New SqlCommand("SELECT CONDICION_IVA FROM TABLA_CUITS WHERE REGISTRO = " & REGISTRO_CUIT, trs.Connection, trs)
            condicion_iva_empresa = cmd2.ExecuteScalar
        End Using

        ' The column list and the VALUES list are positional twins; adding a column means adding
        ' it to both and adding a parameter of the same name below, because SqlClient binds by
        ' name and a referenced parameter that was never added makes the statement fail.
        Using cmd As New SqlCommand("INSERT INTO COLA_VENTAS_FACTURAS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, REGISTRO_PRIMER_EJEMPLAR, TIPO_REGIMEN_FACTURACION, CONDICION_IVA_EMPRESA, TIPO_FORMA_EMISION, TIPO_INTERNO, FECHA, TIPO_COMPROBANTE, LETRA, NUMERO1, NUMERO2, NUMERO2_HASTA, NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA, REGISTRO_PRESUPUESTO, NUMERO_CLIENTE, CONDICION_IVA, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NOMBRE, CALLE, NUMERO_CASA, PISO, DPTO, LOCALIDAD, CP, CODIGO_PROVINCIA, MAIL, CONDICION_VENTA, TIPO_CONCEPTO_FE, FECHA_DESDE, FECHA_HASTA, FECHA_VENCE, PORCENTAJE_DESCUENTO, IMPORTE_DESCUENTO, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, IMPORTE_PERCEPCION_IVA, IMPORTE_PERCEPCION_IIBB, IMPORTE_PERCEPCION_MUNICIPAL, IMPORTE_TASA_FORESTAL, IMPORTE_OTROS_TRIBUTOS, IMPORTE_TOTAL, IMPORTE_CONTADO, REDONDEO_CONTABLE, REDONDEO_FISCAL, DESCRIPCION, NUMERO_VENDEDOR, TIPO_CONTROL_ENTREGA, NUMERO_ALMACEN, NUMERO_CAEI, FECHA_VENCE_CAEI, IMPORTE_PAGADO, IMPORTE_OTROS_CREDITOS, HOJA, HOJAS, NUMERO_CAJA, NUMERO_CIERRE_CAJA, INCOBRABLE, NUMERO_UNIDAD_NEGOCIO, NUMERO_ESTABLECIMIENTO,  TIPO_ESTADO_FACTURA_CREDITO,VENDEDOR_NUMERO_PROVEEDOR, VENDEDOR_IMPORTE_TOTAL,VENDEDOR_IMPORTE_FACTURADO,TIPO_MONEDA, COTIZACION_MONEDA, TIPO_COBRANZA_FACTURA_CREDITO, ANULADO, F_ALTA, USUARIO, TERMINAL, BORRADO, FLAG_ARCHIVAR, NUMERO_TRANSMISION, VER,TIPO_ESTADO_COLA ) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @REGISTRO_PRIMER_EJEMPLAR, @TIPO_REGIMEN_FACTURACION, @CONDICION_IVA_EMPRESA, @TIPO_FORMA_EMISION, @TIPO_INTERNO, @FECHA, @TIPO_COMPROBANTE, @LETRA, @NUMERO1, @NUMERO2, @NUMERO2_HASTA, @NUMERO_LOCAL_FACTURA, @REGISTRO_FACTURA, @REGISTRO_PRESUPUESTO, @NUMERO_CLIENTE, @CONDICION_IVA, @TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, @NOMBRE, @CALLE, @NUMERO_CASA, @PISO, @DPTO, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @MAIL, @CONDICION_VENTA, @TIPO_CONCEPTO_FE, @FECHA_DESDE, @FECHA_HASTA, @FECHA_VENCE, @PORCENTAJE_DESCUENTO, @IMPORTE_DESCUENTO, @IMPORTE_GRAVADO, @IMPORTE_EXENTO, @IMPORTE_NO_GRAVADO, @IMPORTE_IVA, @IMPORTE_IMPUESTOS_INTERNOS, @IMPORTE_IMPUESTO_ICLYGN, @IMPORTE_IMPUESTO_TH, @IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, @IMPORTE_PERCEPCION_IVA, @IMPORTE_PERCEPCION_IIBB, @IMPORTE_PERCEPCION_MUNICIPAL, @IMPORTE_TASA_FORESTAL, @IMPORTE_OTROS_TRIBUTOS, @IMPORTE_TOTAL, @IMPORTE_CONTADO, @REDONDEO_CONTABLE, @REDONDEO_FISCAL, @DESCRIPCION, @NUMERO_VENDEDOR, @TIPO_CONTROL_ENTREGA, @NUMERO_ALMACEN, @NUMERO_CAEI, @FECHA_VENCE_CAEI, @IMPORTE_PAGADO, @IMPORTE_OTROS_CREDITOS, @HOJA, @HOJAS, @NUMERO_CAJA, @NUMERO_CIERRE_CAJA, @INCOBRABLE, @NUMERO_UNIDAD_NEGOCIO, @NUMERO_ESTABLECIMIENTO,  @TIPO_ESTADO_FACTURA_CREDITO,@VENDEDOR_NUMERO_PROVEEDOR, @VENDEDOR_IMPORTE_TOTAL,@VENDEDOR_IMPORTE_FACTURADO,@TIPO_MONEDA, @COTIZACION_MONEDA, @TIPO_COBRANZA_FACTURA_CREDITO, @ANULADO, @F_ALTA, @USUARIO, @TERMINAL, @BORRADO, @FLAG_ARCHIVAR, @NUMERO_TRANSMISION,@VER,@TIPO_ESTADO_COLA )", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            ' NUMERO_LOCAL is always the current P_NUMERO_LOCAL, the same local the MAX lookup
            ' used, so INSERT cannot queue an invoice for another local.
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' Integer.MinValue marks the first copy: the row then points at itself, so a new
            ' invoice getting registro 57 stores REGISTRO_PRIMER_EJEMPLAR 57. Any other value is
            ' stored as given.
            If registro_primer_ejemplar = Integer.MinValue Then
                cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            Else
                cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro_primer_ejemplar)
            End If
            cmd.Parameters.AddWithValue("@TIPO_REGIMEN_FACTURACION", tipo_regimen_facturacion)
            cmd.Parameters.AddWithValue("@CONDICION_IVA_EMPRESA", condicion_iva_empresa)
            cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            ' Fixed values for a freshly queued row: internal type Normal here, and further down
            ' INCOBRABLE false, credit invoice state Nulo, no supplier vendor data, BORRADO false
            ' and FLAG_ARCHIVAR true; none of these can be chosen by the caller.
            cmd.Parameters.AddWithValue("@TIPO_INTERNO", TiposInternoFacturaENUM.Normal)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cmd.Parameters.AddWithValue("@LETRA", letra)
            cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            cmd.Parameters.AddWithValue("@NUMERO2_HASTA", numero2_hasta)
            ' registro_factura_nc arrives as Object, so Nothing, DBNull.Value and Integer.MinValue
            ' all mean no related invoice; each sets both REGISTRO_FACTURA and
            ' NUMERO_LOCAL_FACTURA to NULL, so the pair is always null or filled together. Any
            ' other value must convert with CInt or the method throws before the insert runs.
            If Not registro_factura_nc Is Nothing Then
                If Not registro_factura_nc Is DBNull.Value Then
                    If CInt(registro_factura_nc) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura_nc)
                        cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura_nc)
                    Else
                        cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", DBNull.Value)
                        cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", DBNull.Value)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", DBNull.Value)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", DBNull.Value)
            End If

            ' Same three-way check for the budget link: DBNull.Value and Integer.MinValue both
            ' store NULL, while 812 is stored as 812.
            If Not registro_presupuesto Is Nothing Then
                If Not registro_presupuesto Is DBNull.Value Then
                    If CInt(registro_presupuesto) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", registro_presupuesto)
                    Else
                        cmd.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", DBNull.Value)
            End If

            ' numero_cliente follows the same Nothing / DBNull / Integer.MinValue convention; a
            ' NULL client number leaves NOMBRE_CLIENTE empty in the listing query and, through its
            ' ISNULL, an empty prefix in TEXTO_BUSCAR.
            If Not numero_cliente Is Nothing Then
                If Not numero_cliente Is DBNull.Value Then
                    If CInt(numero_cliente) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                    Else
                        cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            ' A document type of 99 stores NULL as the document number whatever numero_documento
            ' holds; UPDATE repeats the same rule.
            If tipo_documento <> 99 Then
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            ' Short.MinValue means no province; INSERT_FROM_BORRADOR_VENTAS_FACTURAS produces it
            ' for a NULL draft province, and the LEFT JOIN to TIPOS_PROVINCIA then yields no name.
            If codigo_provincia <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@MAIL", mail)
            cmd.Parameters.AddWithValue("@CONDICION_VENTA", tipo_condicion_venta)
            cmd.Parameters.AddWithValue("@TIPO_CONCEPTO_FE", tipo_concepto_fe)
            ' The three period dates and the CAEI expiry are Objects: Nothing, DBNull.Value and
            ' Date.MinValue all store NULL. A Date left at its default value equals Date.MinValue,
            ' so an unset Date variable also ends up NULL; a value that is not a date makes CDate
            ' throw.
            If Not fecha_desde Is Nothing Then
                If Not fecha_desde Is DBNull.Value Then
                    If CDate(fecha_desde) <> Date.MinValue Then
                        cmd.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
                    Else
                        cmd.Parameters.AddWithValue("@FECHA_DESDE", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@FECHA_DESDE", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@FECHA_DESDE", DBNull.Value)
            End If
            If Not fecha_hasta Is Nothing Then
                If Not fecha_hasta Is DBNull.Value Then
                    If CDate(fecha_hasta) <> Date.MinValue Then
                        cmd.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
                    Else
                        cmd.Parameters.AddWithValue("@FECHA_HASTA", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@FECHA_HASTA", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@FECHA_HASTA", DBNull.Value)
            End If
            If Not fecha_vence Is Nothing Then
                If Not fecha_vence Is DBNull.Value Then
                    If CDate(fecha_vence) <> Date.MinValue Then
                        cmd.Parameters.AddWithValue("@FECHA_VENCE", fecha_vence)
                    Else
                        cmd.Parameters.AddWithValue("@FECHA_VENCE", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@FECHA_VENCE", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@FECHA_VENCE", DBNull.Value)
            End If
            ' Amounts are written as passed: unlike UPDATE, INSERT does not multiply them by the
            ' sign of the voucher type.
            cmd.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
            cmd.Parameters.AddWithValue("@IMPORTE_DESCUENTO", importe_descuento)
            cmd.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado)
            cmd.Parameters.AddWithValue("@IMPORTE_EXENTO", importe_exento)
            cmd.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", importe_no_gravado)
            cmd.Parameters.AddWithValue("@IMPORTE_IVA", importe_iva)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", importe_impuestos_internos)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", importe_impuesto_iclygn)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", importe_impuesto_th)
            cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO", importe_percepcion_iva_no_categorizado)
            cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA", importe_percepcion_iva)
            cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IIBB", importe_percepcion_iibb)
            cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_MUNICIPAL", importe_percepcion_municipal)
            cmd.Parameters.AddWithValue("@IMPORTE_TASA_FORESTAL", importe_tasa_forestal)
            cmd.Parameters.AddWithValue("@IMPORTE_OTROS_TRIBUTOS", importe_otros_tributos)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
            cmd.Parameters.AddWithValue("@IMPORTE_CONTADO", importe_contado)
            cmd.Parameters.AddWithValue("@REDONDEO_CONTABLE", redondeo_contable)
            cmd.Parameters.AddWithValue("@REDONDEO_FISCAL", redondeo_fiscal)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' Vendor, warehouse, cash box, box closing and establishment each have a missing
            ' marker, Integer.MinValue for the Integer ones and -32768 (Short.MinValue) for the
            ' Short ones; the marker becomes NULL, so the LEFT JOINs to TABLA_VENDEDORES and
            ' TABLA_CAJAS find no match.
            If numero_vendedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_CONTROL_ENTREGA", tipo_control_entrega)
            If numero_almacen <> -32768 Then
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NUMERO_CAEI", numero_caei)
            If Not fecha_vence_caei Is Nothing Then
                If Not fecha_vence_caei Is DBNull.Value Then
                    If CDate(fecha_vence_caei) <> Date.MinValue Then
                        cmd.Parameters.AddWithValue("@FECHA_VENCE_CAEI", fecha_vence_caei)
                    Else
                        cmd.Parameters.AddWithValue("@FECHA_VENCE_CAEI", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@FECHA_VENCE_CAEI", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@FECHA_VENCE_CAEI", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@IMPORTE_PAGADO", importe_pagado)
            cmd.Parameters.AddWithValue("@IMPORTE_OTROS_CREDITOS", importe_otros_creditos)
            cmd.Parameters.AddWithValue("@HOJA", hoja)
            cmd.Parameters.AddWithValue("@HOJAS", hojas)
            If numero_caja <> -32768 Then
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", DBNull.Value)
            End If
            If numero_cierre_caja <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@INCOBRABLE", False)
            ' Byte has no negative value, so 0 is the business-unit marker: 0 stores NULL and 1 to
            ' 255 are stored as given.
            If numero_unidad_negocio <> 0 Then
                cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
            End If
            If numero_establecimiento <> -32768 Then
                cmd.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_ESTADO_FACTURA_CREDITO", TiposEstadoFacturasCreditoENUM.Nulo)
            cmd.Parameters.AddWithValue("@VENDEDOR_NUMERO_PROVEEDOR", DBNull.Value)
            cmd.Parameters.AddWithValue("@VENDEDOR_IMPORTE_TOTAL", 0)
            cmd.Parameters.AddWithValue("@VENDEDOR_IMPORTE_FACTURADO", 0)
            cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            ' The enum's zero value is stored as NULL; any other collection type is stored as its
            ' numeric value.
            If tipo_cobranza_factura_credito <> 0 Then
                cmd.Parameters.AddWithValue("@TIPO_COBRANZA_FACTURA_CREDITO", tipo_cobranza_factura_credito)
            Else
                cmd.Parameters.AddWithValue("@TIPO_COBRANZA_FACTURA_CREDITO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@ANULADO", anulado)
            ' Audit fields take the local clock, the module-level USUARIO and the machine name;
            ' F_MODI and F_BORR stay NULL until UPDATE or UPDATE_BORRADO_TRUE set them.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.Parameters.AddWithValue("@TERMINAL", Environment.MachineName)
            cmd.Parameters.AddWithValue("@BORRADO", False)
            ' FLAG_ARCHIVAR true puts the row into the counts of SELECT_CANTIDAD_PENDIENTES even
            ' when P_NUMERO_LOCAL is not 0.
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' The transmission counter is read through trs, so it belongs to the same transaction
            ' as the header.
            cmd.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
            ' Nothing stores NULL in VER; INSERT_FROM_BORRADOR_VENTAS_FACTURAS passes
            ' Application.ProductVersion.
            If ProductVersion IsNot Nothing Then
                cmd.Parameters.AddWithValue("@VER", ProductVersion)
            Else
                cmd.Parameters.AddWithValue("@VER", DBNull.Value)
            End If
            ' Every new row starts as Pendiente, the state both SELECT_CANTIDAD_PENDIENTES
            ' overloads count.
            cmd.Parameters.AddWithValue("@TIPO_ESTADO_COLA", TiposEstadoColaENUM.Pendiente)
            ' The header is written before any child, so a failure here leaves no children; a
            ' failure in a later child step leaves the outcome to the caller's handling of trs.
            cmd.ExecuteNonQuery()
        End Using

        For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS
            row.CANTIDAD = row.CANTIDAD
            row.IMPORTE_BONIFICACION = row.IMPORTE_BONIFICACION
            row.IMPORTE_DESCUENTO = row.IMPORTE_DESCUENTO
            row.IMPORTE_GRAVADO = row.IMPORTE_GRAVADO
            row.IMPORTE_EXENTO = row.IMPORTE_EXENTO
            row.IMPORTE_NO_GRAVADO = row.IMPORTE_NO_GRAVADO
            row.IMPORTE_IVA = row.IMPORTE_IVA
            row.IMPORTE_IMPUESTOS_INTERNOS = row.IMPORTE_IMPUESTOS_INTERNOS
            row.IMPORTE_IMPUESTO_ICLYGN = row.IMPORTE_IMPUESTO_ICLYGN
            row.IMPORTE_IMPUESTO_TH = row.IMPORTE_IMPUESTO_TH
            row.IMPORTE_TOTAL = row.IMPORTE_TOTAL
            row.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = row.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO
            row.CANTIDAD_REMITIDO = row.CANTIDAD_REMITIDO
        Next

        ' Holds one item's purchase price date; it is reassigned on every row, so an item with a
        ' NULL date never inherits the previous item's date.
        Dim FECHA_PRECIO_COMPRA As Date

        For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS
            ' A NULL FECHA_PRECIO_COMPRA is replaced with DateTime.MinValue, since reading a null
            ' typed-dataset column through its property throws.
            If Not row.IsFECHA_PRECIO_COMPRANull Then
                FECHA_PRECIO_COMPRA = row.FECHA_PRECIO_COMPRA
            Else
                FECHA_PRECIO_COMPRA = DateTime.MinValue
            End If
            ' Each item is written under the same local and registro as the header with its
            ' RENGLON as given; lines are not renumbered, so duplicate RENGLON values reach the
            ' items helper unchanged.
            oCOLA_VENTAS_FACTURAS_ITEMS.INSERT(trs, P_NUMERO_LOCAL, registro, row.RENGLON, row.CODIGO, row.DESCRIPCION, row.TIPO_UNIDAD_MEDIDA, row.UNIDAD_MEDIDA, row.CANTIDAD, row.PRECIO, _
                           row.PRECIO_NETO, row.PRECIO_TABLA_ITEMS, row.PORCENTAJE_BONIFICACION, row.TIPO_PORCENTAJE_IVA, row.PORCENTAJE_IVA, row.PORCENTAJE_IMPUESTO_INTERNO, row.IMPUESTO_INTERNO_FIJO, row.IMPUESTO_ICLYGN, row.IMPUESTO_TH, row.IMPORTE_BONIFICACION, row.IMPORTE_DESCUENTO, row.IMPORTE_GRAVADO, _
                           row.IMPORTE_EXENTO, row.IMPORTE_NO_GRAVADO, row.IMPORTE_IVA, row.IMPORTE_IMPUESTOS_INTERNOS, row.IMPORTE_IMPUESTO_ICLYGN, row.IMPORTE_IMPUESTO_TH, row.IMPORTE_TOTAL, row.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, row.CANTIDAD_REMITIDO, _
                           row.CANTIDAD_ANULADO, row.CODIGO_ACTIVIDAD, row.PRECIO_COMPRA, FECHA_PRECIO_COMPRA, row.BULTO, row.NUMERO_LOTE, row.TIPO_ITEM_STOCK)
        Next

        'IMPORTE_PAGADO se refiere al contado transferencia y cheque altera todos los valores
        If importe_contado <> 0 Then
            ' A treasury entry is created only when importe_contado is not zero; its amount is
            ' importe_pagado and it is linked back through the Ventas movement type,
            ' P_NUMERO_LOCAL and registro, the same link UPDATE, UPDATE_BORRADO_TRUE,
            ' UPDATE_BORRADO_FALSE and DELETE search for later. The short voucher description is
            ' looked up from the type.
            registro_asiento = oCOLA_ASIENTOS_TESORERIA.INSERT(trs, TiposMovimientosTesoreriaENUM.Ventas, P_NUMERO_LOCAL, registro, tipo_comprobante, fecha, _
            oTIPOS_COMPROBANTE.SELECT_DESCRIPCION_CORTA(tipo_comprobante), letra, Numero1, numero2, numero_cliente, Integer.MinValue, tipo_documento, numero_documento, nombre, descripcion, importe_pagado, tipo_moneda, cotizacion_moneda, numero_caja, numero_cierre_caja, dsASIENTOS_TESORERIA, RetencionSufridaIVA, Nothing, Nothing, Nothing)
        End If

        ' Associated vouchers are read through untyped DataRow access by column name; CUIT goes
        ' through ToString, so a DBNull CUIT becomes an empty string, while a missing column name
        ' throws.
        For Each oRow As DataRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS
            oCOLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.INSERT(trs, P_NUMERO_LOCAL, registro, oRow.Item("tipo"), oRow.Item("numero1"), oRow.Item("numero2"), oRow.Item("CUIT").ToString, oRow.Item("FECHA"))
        Next

        ' The whole dataset is passed in one call rather than row by row.
        oCOLA_VENTAS_FACTURAS_IMPUESTOS.INSERT(trs, P_NUMERO_LOCAL, registro, dsVENTAS_FACTURAS)

        ' The error table is optional and Nothing skips it; rows are addressed by index, with tipo
        ' and descripcion converted to text and codigo passed as stored.
        If Not dtVENTAS_FACTURAS_ERRORES Is Nothing Then
            For renglon = 0 To dtVENTAS_FACTURAS_ERRORES.Rows.Count - 1
                oCOLA_VENTAS_FACTURAS_ERRORES.INSERT(trs, P_NUMERO_LOCAL, registro, dtVENTAS_FACTURAS_ERRORES.Rows(renglon).Item("tipo").ToString, _
                dtVENTAS_FACTURAS_ERRORES.Rows(renglon).Item("codigo"), dtVENTAS_FACTURAS_ERRORES.Rows(renglon).Item("descripcion").ToString)
            Next
        End If

        ' Delivery note links are written only when there is at least one, because they need a
        ' second connection, opened from oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL.
        If dsVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOS.Count > 0 Then

            Dim cnnCentral As SqlConnection

            cnnCentral = New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            cnnCentral.Open()

            ' trsCentral is separate from trs: each remito row is handed both transactions, and
            ' trsCentral is committed here, before the caller decides whether trs commits.
            Dim trsCentral = cnnCentral.BeginTransaction
            For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOS
                oCOLA_VENTAS_FACTURAS_REMITOS.INSERT(trs, trsCentral, P_NUMERO_LOCAL, registro, row.RENGLON, row.NUMERO_LOCAL_REMITO, row.REGISTRO_REMITO, row.RENGLON_REMITO, row.CANTIDAD)
            Next
            trsCentral.Commit()

            ' The central connection is closed right after the commit and is not kept for later
            ' calls.
            cnnCentral.Close()
            cnnCentral = Nothing

        End If

        ' Order links and, below, invoice-to-invoice links are copied line by line with the new
        ' registro as their parent key.
        For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOS
            oCOLA_VENTAS_FACTURAS_PEDIDOS.INSERT(trs, P_NUMERO_LOCAL, registro, row.RENGLON, row.NUMERO_LOCAL_PEDIDO, row.REGISTRO_PEDIDO, row.RENGLON_PEDIDO, row.CANTIDAD)
        Next

        For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURASRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURAS
            oCOLA_VENTAS_FACTURAS_FACTURAS.INSERT(trs, P_NUMERO_LOCAL, registro, row.RENGLON, row.NUMERO_LOCAL_FACTURA, row.REGISTRO_FACTURA, row.RENGLON_FACTURA, row.CANTIDAD)
        Next

        ' registro is an Object; returning it converts to Integer, so a caller-supplied registro
        ' must be numeric.
        Return registro

    End Function
    ''' <summary>
    ''' Rewrites an existing queued invoice identified by numero_local and registro inside the
    ''' caller's transaction. Unlike INSERT, the voucher type's sign is applied to the header
    ''' amounts, the item amounts and the tax rows, the treasury entry is reconciled with
    ''' importe_contado, and items, associated vouchers, taxes and linked invoices are deleted and
    ''' written again from dsVENTAS_FACTURAS. Item and tax rows are changed in place, so the
    ''' caller's dataset holds signed values after the call.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, _
                             ByVal numero_local As Byte, _
                             ByVal registro As Integer, _
                             ByVal tipo_regimen As TiposRegimenFacturacionENUM, _
                             ByVal tipo_forma_emision As TiposFormaEmisionFacturaENUM, _
                             ByVal fecha As Date, _
                             ByVal tipo_comprobante As Short, _
                             ByVal letra As String, _
                             ByVal Numero1 As Integer, _
                             ByVal numero2 As Integer, _
                             ByVal numero_cliente As Integer, _
                             ByVal condicion_iva As TiposCondicionIVAClientesENUM, _
                             ByVal tipo_documento As Short, _
                             ByVal numero_documento As String, _
                             ByVal nombre As String, _
                             ByVal calle As String, _
                             ByVal numero_casa As String, _
                             ByVal piso As String, _
                             ByVal dpto As String, _
                             ByVal localidad As String, _
                             ByVal cp As String, _
                             ByVal codigo_provincia As Short, _
                             ByVal mail As String, _
                             ByVal tipo_condicion_venta As TiposCondicionVentaENUM, _
                             ByVal tipo_concepto_fe As Byte, _
                             ByVal fecha_desde As Date, _
                             ByVal fecha_hasta As Date, _
                             ByVal fecha_vence As Date, _
                             ByVal porcentaje_descuento As Decimal, _
                             ByVal importe_descuento As Decimal, _
                             ByVal importe_gravado As Decimal, _
                             ByVal importe_exento As Decimal, _
                             ByVal importe_no_gravado As Decimal, _
                             ByVal importe_iva As Decimal, _
                             ByVal importe_impuestos_internos As Decimal, _
                             ByVal importe_impuesto_iclygn As Decimal, _
                             ByVal importe_impuesto_th As Decimal, _
                             ByVal importe_percepcion_iva_no_categorizado As Decimal, _
                             ByVal importe_percepcion_iva As Decimal, _
                             ByVal importe_percepcion_iibb As Decimal, _
                             ByVal importe_percepcion_municipal As Decimal, _
                             ByVal importe_tasa_forestal As Decimal, _
                             ByVal importe_otros_tributos As Decimal, _
                             ByVal importe_total As Decimal, _
                             ByVal importe_contado As Decimal, _
                             ByVal redondeo_contable As Decimal, _
                             ByVal redondeo_fiscal As Decimal, _
                             ByVal descripcion As String, _
                             ByVal numero_vendedor As Integer, _
                             ByVal tipo_control_entrega As TiposControlEntregaFacturaVentaENUM, _
                             ByVal numero_almacen As Short, _
                             ByVal numero_cae As String, _
                             ByVal fecha_vencimiento_cae As Date, _
                             ByVal importe_pagado As Decimal, _
                             ByVal importe_otros_creditos As Decimal, _
                             ByVal numero_caja As Short, _
                             ByVal numero_cierre_caja As Integer, _
                             ByVal numero_local_nc As Integer, _
                             ByVal registro_factura_nc As Integer, _
                             ByVal registro_presupuesto As Integer, _
                             ByVal hoja As Byte, _
                             ByVal hojas As Byte, _
                             ByVal registro_primer_ejemplar As Integer, _
                             ByVal numero_unidad_negocio As Byte, _
                             ByVal numero_establecimiento As Short, _
                             ByVal tipo_moneda As TiposMonedaENUM, _
                             ByVal cotizacion_moneda As Decimal, _
                             ByVal anulado As Boolean, _
                             ByVal dsVENTAS_FACTURAS As DataSetVENTAS_FACTURAS, _
                             ByVal dtVENTAS_FACTURAS_ERRORES As DataTable, _
                             ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, _
                             ByVal RetencionSufridaIVA As TRetencionSufridaIVA)

        ' The multiplier for the voucher type; with a sign of -1, an importe_total of 121.00 is
        ' stored as -121.00 and an item CANTIDAD of 2 as -2, while a sign of 1 leaves values as
        ' passed.
        Dim signo As Integer = oTIPOS_COMPROBANTE.SELECT_SIGNO(tipo_comprobante)
        Dim registro_asiento As Integer

        ' Finds the treasury entry linked to this invoice; the code below treats 0 as no entry and
        ' chooses between update, delete and insert from it.
        registro_asiento = oCOLA_ASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Ventas, numero_local, registro)

        Dim sSQL As String
        Dim dtVENTAS_FACTURAS_FACTURAS As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURASDataTable

        ' Loads the stored invoice-to-invoice links through trs and deletes them one by one by
        ' their full key, so the rows in dsVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURAS, written again
        ' at the end, become the complete set.
        Using daVENTAS_FACTURAS_FACTURAS As New SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            daVENTAS_FACTURAS_FACTURAS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            daVENTAS_FACTURAS_FACTURAS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            daVENTAS_FACTURAS_FACTURAS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            ' The SelectCommand must carry trs: SqlClient refuses to run a command on a connection
            ' with a pending local transaction unless the command is enlisted in it.
            daVENTAS_FACTURAS_FACTURAS.SelectCommand.Transaction = trs
            dtVENTAS_FACTURAS_FACTURAS = New DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURASDataTable
            daVENTAS_FACTURAS_FACTURAS.Fill(dtVENTAS_FACTURAS_FACTURAS)
            For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURASRow In dtVENTAS_FACTURAS_FACTURAS
                oCOLA_VENTAS_FACTURAS_FACTURAS.DELETE(trs, numero_local, registro, row.RENGLON, row.NUMERO_LOCAL_FACTURA, row.REGISTRO_FACTURA, row.RENGLON_FACTURA)
            Next
        End Using

        'ASIENTOS_TESORERIA

        If registro_asiento <> 0 Then
            ' Four cases: entry and cash, update it; entry and no cash, delete it; no entry and
            ' cash, create one; neither, nothing. For example, changing a cash sale of 500 to
            ' credit (importe_contado 0) removes its treasury entry.
            If importe_contado <> 0 Then
                ' An existing entry is rewritten with the current header data and importe_pagado
                ' as its amount, under the invoice's own numero_local and the entry's registro.
                oCOLA_ASIENTOS_TESORERIA.UPDATE(trs, numero_local, registro_asiento, TiposMovimientosTesoreriaENUM.Ventas, numero_local, registro, tipo_comprobante, _
                fecha, oTIPOS_COMPROBANTE.SELECT_DESCRIPCION_CORTA(tipo_comprobante), letra, Numero1, numero2, numero_cliente, Integer.MinValue, tipo_documento, numero_documento, nombre, descripcion, importe_pagado, tipo_moneda, cotizacion_moneda, dsASIENTOS_TESORERIA, RetencionSufridaIVA, Nothing, Nothing, Nothing)
            Else
                oCOLA_ASIENTOS_TESORERIA.DELETE(trs, numero_local, registro_asiento)
            End If
        Else
            If importe_contado <> 0 Then
                registro_asiento = oCOLA_ASIENTOS_TESORERIA.INSERT(trs, TiposMovimientosTesoreriaENUM.Ventas, P_NUMERO_LOCAL, registro, tipo_comprobante, fecha, oTIPOS_COMPROBANTE.SELECT_DESCRIPCION_CORTA(tipo_comprobante), letra, Numero1, numero2, numero_cliente, Integer.MinValue, tipo_documento, numero_documento, nombre, descripcion, importe_pagado, tipo_moneda, cotizacion_moneda, numero_caja, numero_cierre_caja, dsASIENTOS_TESORERIA, RetencionSufridaIVA, Nothing, Nothing, Nothing)
            End If
        End If

        'VENTAS_FACTURAS


        sSQL = "UPDATE COLA_VENTAS_FACTURAS SET" & _
        " REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR, TIPO_REGIMEN_FACTURACION = @TIPO_REGIMEN_FACTURACION, TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION, FECHA = @FECHA," & _
        " CONDICION_IVA_EMPRESA = @CONDICION_IVA_EMPRESA, TIPO_COMPROBANTE = @TIPO_COMPROBANTE, LETRA = @LETRA, NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2," & _
        " NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA = @REGISTRO_FACTURA, NUMERO_CLIENTE = @NUMERO_CLIENTE, CONDICION_IVA = @CONDICION_IVA, TIPO_DOCUMENTO = @TIPO_DOCUMENTO," & _
        " NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, NOMBRE = @NOMBRE, CALLE = @CALLE, NUMERO_CASA = @NUMERO_CASA, PISO = @PISO, DPTO = @DPTO, LOCALIDAD = @LOCALIDAD, CP = @CP," & _
        " CODIGO_PROVINCIA = @CODIGO_PROVINCIA, CONDICION_VENTA = @CONDICION_VENTA, MAIL = @MAIL, TIPO_CONCEPTO_FE = @TIPO_CONCEPTO_FE, FECHA_DESDE = @FECHA_DESDE," & _
        " FECHA_HASTA = @FECHA_HASTA, FECHA_VENCE = @FECHA_VENCE, PORCENTAJE_DESCUENTO = @PORCENTAJE_DESCUENTO, IMPORTE_DESCUENTO = @IMPORTE_DESCUENTO," & _
        " IMPORTE_GRAVADO = @IMPORTE_GRAVADO, IMPORTE_EXENTO = @IMPORTE_EXENTO, IMPORTE_NO_GRAVADO = @IMPORTE_NO_GRAVADO, IMPORTE_IVA = @IMPORTE_IVA," & _
        " IMPORTE_IMPUESTOS_INTERNOS = @IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN = @IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH = @IMPORTE_IMPUESTO_TH," & _
        " IMPORTE_PERCEPCION_IVA = @IMPORTE_PERCEPCION_IVA, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = @IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, IMPORTE_PERCEPCION_IIBB = @IMPORTE_PERCEPCION_IIBB, IMPORTE_PERCEPCION_MUNICIPAL = @IMPORTE_PERCEPCION_MUNICIPAL," & _
        " IMPORTE_TASA_FORESTAL = @IMPORTE_TASA_FORESTAL," & _
        " IMPORTE_OTROS_TRIBUTOS = @IMPORTE_OTROS_TRIBUTOS, IMPORTE_TOTAL = @IMPORTE_TOTAL, IMPORTE_CONTADO = @IMPORTE_CONTADO, REDONDEO_CONTABLE = @REDONDEO_CONTABLE, REDONDEO_FISCAL = @REDONDEO_FISCAL," & _
        " DESCRIPCION = @DESCRIPCION, NUMERO_VENDEDOR = @NUMERO_VENDEDOR, TIPO_CONTROL_ENTREGA = @TIPO_CONTROL_ENTREGA, NUMERO_ALMACEN = @NUMERO_ALMACEN, IMPORTE_PAGADO = @IMPORTE_PAGADO, IMPORTE_OTROS_CREDITOS = @IMPORTE_OTROS_CREDITOS," & _
        " NUMERO_CAEI = @NUMERO_CAEI, FECHA_VENCE_CAEI = @FECHA_VENCE_CAEI, HOJA = @HOJA, HOJAS = @HOJAS, NUMERO_CAJA = @NUMERO_CAJA, NUMERO_CIERRE_CAJA = @NUMERO_CIERRE_CAJA," & _
        " NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO, NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO," & _
        " TIPO_MONEDA = @TIPO_MONEDA, COTIZACION_MONEDA = @COTIZACION_MONEDA, ANULADO = @ANULADO, F_MODI = @F_MODI, USUARIO = @USUARIO, TERMINAL = @TERMINAL WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro

        ' The SET list leaves out F_ALTA, BORRADO, FLAG_ARCHIVAR, TIPO_ESTADO_COLA,
        ' NUMERO_TRANSMISION, VER, NUMERO2_HASTA, TIPO_INTERNO and INCOBRABLE, so an update keeps
        ' the row's queue state, creation data and transmission number; the key in the WHERE
        ' clause is built from the numeric arguments.
        Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro_primer_ejemplar)
            cmd.Parameters.AddWithValue("@TIPO_REGIMEN_FACTURACION", tipo_regimen)
            cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            ' The company's VAT condition is read again on every update, so a change in
            ' TABLA_CUITS since the insert is picked up.
            cmd.Parameters.AddWithValue("@CONDICION_IVA_EMPRESA", oTABLA_CUITS.SELECT_CONDICION_IVA(REGISTRO_CUIT))
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cmd.Parameters.AddWithValue("@LETRA", letra)
            cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            ' Typed Integer here, so only Integer.MinValue means no related invoice; both
            ' related-invoice columns become NULL together.
            If registro_factura_nc <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("NUMERO_LOCAL_FACTURA", numero_local_nc)
                cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura_nc)
            Else
                cmd.Parameters.AddWithValue("NUMERO_LOCAL_FACTURA", DBNull.Value)
                cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", DBNull.Value)
            End If
            If registro_presupuesto <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", registro_presupuesto)
            Else
                cmd.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", DBNull.Value)
            End If
            ' Client, dates, vendor, warehouse, box, closing and establishment use the same
            ' markers as INSERT, but only in typed form: Nothing and DBNull cannot arrive because
            ' these parameters are not Objects.
            If numero_cliente <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            If tipo_documento <> 99 Then
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            If codigo_provincia <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@CONDICION_VENTA", tipo_condicion_venta)
            cmd.Parameters.AddWithValue("@MAIL", mail)
            cmd.Parameters.AddWithValue("@TIPO_CONCEPTO_FE", tipo_concepto_fe)
            ' A Date.MinValue date is stored as NULL; an unset Date argument equals Date.MinValue
            ' and ends up NULL too.
            If fecha_desde <> Date.MinValue Then
                cmd.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
            Else
                cmd.Parameters.AddWithValue("@FECHA_DESDE", DBNull.Value)
            End If
            If fecha_hasta <> Date.MinValue Then
                cmd.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
            Else
                cmd.Parameters.AddWithValue("@FECHA_HASTA", DBNull.Value)
            End If
            If fecha_vence <> Date.MinValue Then
                cmd.Parameters.AddWithValue("@FECHA_VENCE", fecha_vence)
            Else
                cmd.Parameters.AddWithValue("@FECHA_VENCE", DBNull.Value)
            End If
            ' The discount percentage is not signed, only amounts are: with a sign of -1 a 10
            ' percent discount of 50.00 is stored as 10 and -50.00.
            cmd.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
            cmd.Parameters.AddWithValue("@IMPORTE_DESCUENTO", importe_descuento * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_EXENTO", importe_exento * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", importe_no_gravado * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_IVA", importe_iva * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", importe_impuestos_internos * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", importe_impuesto_iclygn * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", importe_impuesto_th * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO", importe_percepcion_iva_no_categorizado * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA", importe_percepcion_iva * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IIBB", importe_percepcion_iibb * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_MUNICIPAL", importe_percepcion_municipal * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_TASA_FORESTAL", importe_tasa_forestal * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_OTROS_TRIBUTOS", importe_otros_tributos * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_CONTADO", importe_contado * signo)
            cmd.Parameters.AddWithValue("@REDONDEO_CONTABLE", redondeo_contable * signo)
            cmd.Parameters.AddWithValue("@REDONDEO_FISCAL", redondeo_fiscal * signo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            If numero_vendedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_CONTROL_ENTREGA", tipo_control_entrega)
            If numero_almacen <> -32768 Then
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
            End If
            ' Paid and other-credit amounts are signed like the rest, while cotizacion_moneda
            ' below is not.
            cmd.Parameters.AddWithValue("@IMPORTE_PAGADO", importe_pagado * signo)
            cmd.Parameters.AddWithValue("@IMPORTE_OTROS_CREDITOS", importe_otros_creditos * signo)
            cmd.Parameters.AddWithValue("@NUMERO_CAEI", numero_cae)
            If fecha_vencimiento_cae <> Date.MinValue Then
                cmd.Parameters.AddWithValue("@FECHA_VENCE_CAEI", fecha_vencimiento_cae)
            Else
                cmd.Parameters.AddWithValue("@FECHA_VENCE_CAEI", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@HOJA", hoja)
            cmd.Parameters.AddWithValue("@HOJAS", hojas)
            If numero_caja <> -32768 Then
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", DBNull.Value)
            End If
            If numero_cierre_caja <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", DBNull.Value)
            End If
            If numero_unidad_negocio <> 0 Then
                cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
            End If
            If numero_establecimiento <> -32768 Then
                cmd.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            cmd.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            cmd.Parameters.AddWithValue("@ANULADO", anulado)
            ' F_MODI records the update time; USUARIO and TERMINAL are overwritten, so they show
            ' the last writer rather than the creator.
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.Parameters.AddWithValue("@TERMINAL", Environment.MachineName)
            cmd.ExecuteNonQuery()
        End Using


        'ITEMS

        Using cmd3 As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            ' Every stored item is removed before the rewrite so lines dropped from the dataset
            ' disappear; the replacement set is exactly dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS.
            cmd3.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd3.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd3.Parameters.AddWithValue("@REGISTRO", registro)
            cmd3.ExecuteNonQuery()
        End Using

        ' Signs quantities and amounts in the caller's own rows; calling UPDATE twice with the
        ' same dataset and a sign of -1 flips them back to positive. Prices, percentages and
        ' CANTIDAD_ANULADO are left unsigned.
        For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS
            row.CANTIDAD = row.CANTIDAD * signo
            row.IMPORTE_BONIFICACION = row.IMPORTE_BONIFICACION * signo
            row.IMPORTE_DESCUENTO = row.IMPORTE_DESCUENTO * signo
            row.IMPORTE_GRAVADO = row.IMPORTE_GRAVADO * signo
            row.IMPORTE_EXENTO = row.IMPORTE_EXENTO * signo
            row.IMPORTE_NO_GRAVADO = row.IMPORTE_NO_GRAVADO * signo
            row.IMPORTE_IVA = row.IMPORTE_IVA * signo
            row.IMPORTE_IMPUESTOS_INTERNOS = row.IMPORTE_IMPUESTOS_INTERNOS * signo
            row.IMPORTE_IMPUESTO_ICLYGN = row.IMPORTE_IMPUESTO_ICLYGN * signo
            row.IMPORTE_IMPUESTO_TH = row.IMPORTE_IMPUESTO_TH * signo
            row.IMPORTE_TOTAL = row.IMPORTE_TOTAL * signo
            row.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = row.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO * signo
            row.CANTIDAD_REMITIDO = row.CANTIDAD_REMITIDO * signo
        Next

        For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS
            ' Items are written under numero_local, the invoice's own local, rather than the
            ' current P_NUMERO_LOCAL that INSERT uses.
            oCOLA_VENTAS_FACTURAS_ITEMS.INSERT(trs, numero_local, registro, _
                           row.RENGLON, row.CODIGO, row.DESCRIPCION, row.TIPO_UNIDAD_MEDIDA, row.UNIDAD_MEDIDA, row.CANTIDAD, row.PRECIO, _
                           row.PRECIO_NETO, row.PRECIO_TABLA_ITEMS, row.PORCENTAJE_BONIFICACION, row.TIPO_PORCENTAJE_IVA, row.PORCENTAJE_IVA, row.PORCENTAJE_IMPUESTO_INTERNO, row.IMPUESTO_INTERNO_FIJO, row.IMPUESTO_ICLYGN, row.IMPUESTO_TH, row.IMPORTE_BONIFICACION, row.IMPORTE_DESCUENTO, row.IMPORTE_GRAVADO, _
                           row.IMPORTE_EXENTO, row.IMPORTE_NO_GRAVADO, row.IMPORTE_IVA, row.IMPORTE_IMPUESTOS_INTERNOS, row.IMPORTE_IMPUESTO_ICLYGN, row.IMPORTE_IMPUESTO_TH, row.IMPORTE_TOTAL, row.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, row.CANTIDAD_REMITIDO, _
                           row.CANTIDAD_ANULADO, row.CODIGO_ACTIVIDAD, row.PRECIO_COMPRA, row.FECHA_PRECIO_COMPRA, row.BULTO, row.NUMERO_LOTE, row.TIPO_ITEM_STOCK)

        Next

        'COMPROBANTES_ASOCIADOS

        Using cmd3 As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd3.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd3.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd3.Parameters.AddWithValue("@REGISTRO", registro)
            cmd3.ExecuteNonQuery()
        End Using

        ' Associated vouchers are replaced wholesale: the delete above clears the stored set and
        ' each typed row is inserted again, so an empty table in the dataset leaves none.
        For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS
            oCOLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.INSERT(trs, numero_local, registro, row.TIPO, row.NUMERO1, row.NUMERO2, row.CUIT, row.FECHA)
        Next

        'IMPUESTOS
        Dim oRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOSRow

        ' Stored taxes are cleared before the sign step, so the rows written next fully replace
        ' them.
        oCOLA_VENTAS_FACTURAS_IMPUESTOS.DELETE(trs, numero_local, registro)

        'Si es NOTA_CREDITO = invierto todos los signos de los impuestos
        If signo < 0 Then
            ' A tax row with BASE_IMPONIBLE 100 and IMPORTE 21 is written as -100 and -21, and the
            ' change stays in the caller's dataset.
            For Each oRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOS
                oRow.BASE_IMPONIBLE = -1 * oRow.BASE_IMPONIBLE
                oRow.IMPORTE = -1 * oRow.IMPORTE
            Next
        End If

        oCOLA_VENTAS_FACTURAS_IMPUESTOS.INSERT(trs, numero_local, registro, dsVENTAS_FACTURAS)

        If Not dtVENTAS_FACTURAS_ERRORES Is Nothing Then
            ' Error rows are added under this invoice's key; codigo must convert to Integer or
            ' CType throws.
            For Each row As DataRow In dtVENTAS_FACTURAS_ERRORES.Rows
                oCOLA_VENTAS_FACTURAS_ERRORES.INSERT(trs, numero_local, registro, row.Item("tipo").ToString, CType(row.Item("codigo"), Integer), row.Item("descripcion").ToString)
            Next
        End If

        'FACTURAS
        For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURASRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURAS
            ' Completes the replacement begun at the start: the stored links were deleted there,
            ' and these rows are written back now.
            oCOLA_VENTAS_FACTURAS_FACTURAS.INSERT(trs, numero_local, registro, row.RENGLON, row.NUMERO_LOCAL_FACTURA, row.REGISTRO_FACTURA, row.RENGLON_FACTURA, row.CANTIDAD)
        Next

        Return

    End Sub

    ''' <summary>
    ''' Turns a saved draft into a queued invoice: reads the draft header, items, taxes and orders
    ''' on a new connection without a transaction, then opens one, calls INSERT with the draft
    ''' values plus the given point of sale and number, commits, and returns the new registro. The
    ''' invoice is queued as a pre-printed form with manual emission, one sheet, no CAEI and no
    ''' treasury data. tipo_actividad only selects the activity code looked up for each item.
    ''' </summary>
    Public Shared Function INSERT_FROM_BORRADOR_VENTAS_FACTURAS(ByVal registro_borrador As Integer, ByVal numero1 As Integer, ByVal numero2 As Integer, ByVal tipo_actividad As TiposActividadENUM) As Integer

        Dim fecha As Date
        Dim tipo_comprobante As Short
        Dim numero_cliente As Integer
        Dim nombre As String
        Dim tipo_documento As Short
        Dim numero_documento As String
        Dim condicion_iva As TiposCondicionIVAClientesENUM
        Dim calle As String
        Dim numero_casa As String
        Dim piso As String
        Dim dpto As String
        Dim localidad As String
        Dim cp As String
        Dim codigo_provincia As Short
        Dim mail As String
        Dim condicion_venta As TiposCondicionVentaENUM
        Dim tipo_concepto_fe As TiposConceptoFacturaVentaENUM
        Dim fecha_desde As Date
        Dim fecha_hasta As Date
        Dim fecha_vence As Date
        Dim porcentaje_descuento As Decimal
        Dim importe_descuento As Decimal
        Dim importe_gravado As Decimal
        Dim importe_exento As Decimal
        Dim importe_iva As Decimal
        Dim importe_no_gravado As Decimal
        Dim importe_impuestos_internos As Decimal
        Dim importe_percepcion_iva_no_categorizado As Decimal
        Dim importe_percepcion_iva As Decimal
        Dim importe_percepcion_iibb As Decimal
        Dim importe_percepcion_municipal As Decimal
        Dim importe_tasa_forestal As Decimal
        Dim importe_otros_tributos As Decimal
        Dim importe_impuesto_iclygn As Decimal
        Dim importe_impuesto_th As Decimal
        Dim importe_total As Decimal
        Dim importe_contado As Decimal
        Dim redondeo_contable As Decimal
        Dim descripcion As String
        Dim numero_vendedor As Integer
        Dim tipo_control_entrega As TiposControlEntregaFacturaVentaENUM
        Dim numero_almacen As Short
        Dim numero_caja As Short
        Dim numero_local_factura_nc As Integer
        Dim numero_unidad_negocio As Byte
        Dim numero_establecimiento As Short
        Dim tipo_moneda As TiposMonedaENUM
        Dim cotizacion_moneda As Decimal

        ' Collects items, taxes and orders in the typed shape INSERT expects.
        Dim dsVENTAS_FACTURAS As New DataSetVENTAS_FACTURAS

        Dim tipo_cobranza_factura_credito As TiposCobranzaFacturaCreditoENUM

        Dim registro As Integer

        Dim trs As SqlTransaction
        Dim dr As SqlDataReader

        ' The method owns this connection; the Using block closes it even when INSERT throws, and
        ' closing with an uncommitted transaction makes SQL Server roll it back.
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())

            cnn.Open()

            'VENTAS_FACTURAS
            Using cmd As New SqlCommand("SELECT * FROM BORRADOR_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro_borrador, cnn)
                ' The result of dr.Read is not checked, so a missing draft makes the first Item
                ' access throw InvalidOperationException before anything is written.
                dr = cmd.ExecuteReader()
                dr.Read()
                fecha = CDate(dr.Item("FECHA"))
                tipo_comprobante = Convert.ToInt16(dr.Item("tipo_comprobante"))
                ' NUMERO_CLIENTE must be non-NULL in the draft: Convert.ToInt32 of DBNull throws.
                numero_cliente = Convert.ToInt32(dr.Item("NUMERO_CLIENTE"))
                nombre = dr.Item("nombre").ToString
                tipo_documento = Convert.ToInt16(dr.Item("tipo_documento"))
                numero_documento = dr.Item("numero_documento").ToString
                condicion_iva = dr.Item("condicion_iva")
                calle = dr.Item("calle").ToString
                numero_casa = dr.Item("numero_casa").ToString
                piso = dr.Item("piso").ToString
                dpto = dr.Item("dpto").ToString
                localidad = dr.Item("localidad").ToString
                cp = dr.Item("cp").ToString
                ' A NULL province becomes Short.MinValue, the marker INSERT turns back into NULL;
                ' vendor, warehouse, box and establishment below follow the same pattern with
                ' their own markers.
                If dr.Item("codigo_provincia") IsNot DBNull.Value Then
                    codigo_provincia = CType(dr.Item("codigo_provincia"), Short)
                Else
                    codigo_provincia = Short.MinValue
                End If
                ' The mail address comes from the client record, not from the draft.
                mail = oTABLA_CLIENTES.SELECT_MAIL(numero_cliente)
                condicion_venta = dr.Item("condicion_venta")
                tipo_concepto_fe = dr.Item("tipo_concepto_fe")
                ' A NULL date becomes Nothing, which for a Date is the default value equal to
                ' Date.MinValue, so INSERT stores NULL.
                If dr.Item("fecha_desde") IsNot DBNull.Value Then
                    fecha_desde = CDate(dr.Item("fecha_desde"))
                Else
                    fecha_desde = Nothing
                End If
                If dr.Item("fecha_hasta") IsNot DBNull.Value Then
                    fecha_hasta = CDate(dr.Item("fecha_hasta"))
                Else
                    fecha_hasta = Nothing
                End If
                If dr.Item("fecha_vence") IsNot DBNull.Value Then
                    fecha_vence = CDate(dr.Item("fecha_vence"))
                Else
                    fecha_vence = Nothing
                End If
                ' Amounts use CDec, which throws on DBNull, so the draft must carry every amount;
                ' no fiscal rounding is read and INSERT receives 0 for it.
                porcentaje_descuento = CDec(dr.Item("porcentaje_descuento"))
                importe_descuento = CDec(dr.Item("IMPORTE_DESCUENTO"))
                importe_gravado = CDec(dr.Item("IMPORTE_GRAVADO"))
                importe_exento = CDec(dr.Item("IMPORTE_EXENTO"))
                importe_iva = CDec(dr.Item("importe_iva"))
                importe_no_gravado = CDec(dr.Item("IMPORTE_NO_GRAVADO"))
                importe_impuestos_internos = CDec(dr.Item("importe_impuestos_internos"))
                importe_impuesto_iclygn = CDec(dr.Item("IMPORTE_IMPUESTO_ICLYGN"))
                importe_impuesto_th = CDec(dr.Item("IMPORTE_IMPUESTO_TH"))
                importe_percepcion_iva_no_categorizado = CDec(dr.Item("importe_percepcion_iva_no_categorizado"))
                importe_percepcion_iva = CDec(dr.Item("importe_percepcion_iva"))
                importe_percepcion_iibb = CDec(dr.Item("importe_percepcion_iibb"))
                importe_percepcion_municipal = CDec(dr.Item("IMPORTE_PERCEPCION_MUNICIPAL"))
                importe_tasa_forestal = CDec(dr.Item("IMPORTE_TASA_FORESTAL"))
                importe_otros_tributos = CDec(dr.Item("IMPORTE_OTROS_TRIBUTOS"))
                importe_total = CDec(dr.Item("importe_total"))
                importe_contado = CDec(dr.Item("IMPORTE_CONTADO"))
                redondeo_contable = CDec(dr.Item("REDONDEO_CONTABLE"))
                descripcion = dr.Item("descripcion").ToString
                If dr.Item("numero_vendedor") IsNot DBNull.Value Then
                    numero_vendedor = CType(dr.Item("numero_vendedor"), Integer)
                Else
                    numero_vendedor = Integer.MinValue
                End If
                tipo_control_entrega = dr.Item("tipo_control_entrega")
                If dr.Item("NUMERO_ALMACEN") IsNot DBNull.Value Then
                    numero_almacen = CType(dr.Item("NUMERO_ALMACEN"), Short)
                Else
                    numero_almacen = Short.MinValue
                End If

                If dr.Item("numero_caja") IsNot DBNull.Value Then
                    numero_caja = CType(dr.Item("numero_caja"), Short)
                Else
                    numero_caja = Short.MinValue
                End If

                ' This Integer.MinValue reaches INSERT in the budget-link position, next to an
                ' Integer.MinValue literal in the related-invoice position, so a draft never
                ' produces either link.
                numero_local_factura_nc = Integer.MinValue

                If dr.Item("NUMERO_UNIDAD_NEGOCIO") IsNot DBNull.Value Then
                    numero_unidad_negocio = CType(dr.Item("NUMERO_UNIDAD_NEGOCIO"), Byte)
                Else
                    ' 0 is the business-unit marker INSERT stores as NULL.
                    numero_unidad_negocio = 0
                End If

                If dr.Item("NUMERO_ESTABLECIMIENTO") IsNot DBNull.Value Then
                    numero_establecimiento = CType(dr.Item("NUMERO_ESTABLECIMIENTO"), Short)
                Else
                    numero_establecimiento = Short.MinValue
                End If

                tipo_moneda = dr.Item("TIPO_MONEDA")
                cotizacion_moneda = CDec(dr.Item("COTIZACION_MONEDA"))

                ' Drafts never carry a collection type; Nulo is passed through to INSERT.
                tipo_cobranza_factura_credito = TiposCobranzaFacturaCreditoENUM.Nulo

                dr.Close()
            End Using


            'ITEMS
            Using cmd2 As New SqlCommand("SELECT * FROM BORRADOR_VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro_borrador, cnn)
                ' Each draft line becomes one typed item row; the loop ends when Read returns
                ' False, so a draft with no lines yields an invoice with no items.
                dr = cmd2.ExecuteReader()

                Dim fecha_precio_compra As Date

                While dr.Read()

                    Dim row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow = dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS.NewVENTAS_FACTURAS_ITEMSRow
                    ' CShort on RENGLON: the line number must fit a Short.
                    row.RENGLON = CShort(dr.Item("RENGLON"))
                    row.CODIGO = dr.Item("codigo").ToString
                    row.DESCRIPCION = dr.Item("descripcion").ToString
                    row.TIPO_UNIDAD_MEDIDA = Convert.ToInt16(dr.Item("tipo_unidad_medida"))
                    row.UNIDAD_MEDIDA = dr.Item("unidad_medida").ToString
                    row.CANTIDAD = Convert.ToDecimal(dr.Item("cantidad"))
                    row.PRECIO = Convert.ToDecimal(dr.Item("precio"))
                    row.PRECIO_NETO = CDec(dr.Item("precio_neto"))
                    row.PRECIO_TABLA_ITEMS = CDec(dr.Item("PRECIO_TABLA_ITEMS"))
                    row.PORCENTAJE_BONIFICACION = Convert.ToDecimal(dr.Item("porcentaje_bonificacion"))
                    row.TIPO_PORCENTAJE_IVA = dr.Item("TIPO_PORCENTAJE_IVA")
                    row.PORCENTAJE_IVA = CDec(dr.Item("porcentaje_iva"))
                    row.PORCENTAJE_IMPUESTO_INTERNO = dr.Item("PORCENTAJE_IMPUESTO_INTERNO")
                    row.IMPUESTO_INTERNO_FIJO = dr.Item("IMPUESTO_INTERNO_FIJO")
                    row.IMPUESTO_ICLYGN = dr.Item("IMPUESTO_ICLYGN")
                    row.IMPUESTO_TH = dr.Item("IMPUESTO_TH")
                    row.IMPORTE_BONIFICACION = dr.Item("importe_bonificacion")
                    row.IMPORTE_DESCUENTO = CDec(dr.Item("IMPORTE_DESCUENTO"))
                    row.IMPORTE_GRAVADO = CDec(dr.Item("IMPORTE_GRAVADO"))
                    row.IMPORTE_EXENTO = CDec(dr.Item("IMPORTE_EXENTO"))
                    row.IMPORTE_NO_GRAVADO = CDec(dr.Item("IMPORTE_NO_GRAVADO"))
                    row.IMPORTE_IVA = CDec(dr.Item("importe_iva"))
                    row.IMPORTE_IMPUESTOS_INTERNOS = CDec(dr.Item("IMPORTE_IMPUESTOS_INTERNOS"))
                    row.IMPORTE_IMPUESTO_ICLYGN = CDec(dr.Item("IMPORTE_IMPUESTO_ICLYGN"))
                    row.IMPORTE_IMPUESTO_TH = CDec(dr.Item("IMPORTE_IMPUESTO_TH"))
                    row.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = CDec(dr.Item("IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO"))
                    row.IMPORTE_TOTAL = CDec(dr.Item("importe_total"))
                    ' Delivered and cancelled quantities start at 0 for the new invoice, whatever
                    ' the draft held.
                    row.CANTIDAD_REMITIDO = 0
                    row.CANTIDAD_ANULADO = 0

                    ' Activity code, purchase price, its date and package come from the item
                    ' master rather than the draft; the activity code depends on tipo_actividad.
                    row.CODIGO_ACTIVIDAD = oTABLA_ITEMS_VENTA.SELECT_CODIGO_ACTIVIDAD(dr.Item("CODIGO").ToString, tipo_actividad)
                    row.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(dr.Item("CODIGO").ToString)

                    ' Date.MinValue means no cost date, the same value INSERT's item loop produces
                    ' for a null FECHA_PRECIO_COMPRA.
                    fecha_precio_compra = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(dr.Item("CODIGO").ToString)
                    If fecha_precio_compra <> Date.MinValue Then
                        row.FECHA_PRECIO_COMPRA = fecha_precio_compra
                    Else
                        row.FECHA_PRECIO_COMPRA = Date.MinValue
                    End If

                    row.BULTO = oTABLA_ITEMS_VENTA.SELECT_BULTO(dr.Item("CODIGO").ToString)

                    'Versiones menores a 1.2901 no tiene el campo

                    row.NUMERO_LOTE = dr.Item("NUMERO_LOTE").ToString

                    ' NUMERO_LOTE and TIPO_ITEM_STOCK go through ToString, so NULL in the draft
                    ' becomes an empty string rather than a null column.
                    row.TIPO_ITEM_STOCK = dr.Item("TIPO_ITEM_STOCK").ToString

                    dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS.AddVENTAS_FACTURAS_ITEMSRow(row)
                End While
                dr.Close()
            End Using

            'FACTURA_IMPUESTOS

            Using da As New SqlDataAdapter("SELECT * FROM BORRADOR_VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO = " & registro_borrador, cnn)
                ' Tax rows are loaded straight into the typed table, matching columns by name.
                da.Fill(dsVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOS)
                For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOS
                    ' A NULL VAT percentage is replaced with Single.MinValue, so tax rows carry
                    ' that marker into INSERT instead of a null.
                    If row.IsPORCENTAJE_IVANull Then
                        row.PORCENTAJE_IVA = Single.MinValue
                    End If
                Next
            End Using

            'PEDIDOS
            Using da As New SqlDataAdapter("SELECT * FROM BORRADOR_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
                da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_borrador)
                ' Order links are copied as loaded; delivery notes and linked invoices are not
                ' read, so those tables stay empty and INSERT never opens the central connection
                ' for a draft.
                da.Fill(dsVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOS)
            End Using

            ' The transaction starts only after every reader is closed, so it spans just the
            ' writes done by INSERT.
            trs = cnn.BeginTransaction

            ' numero2 fills both the number and NUMERO2_HASTA, a range of one; the letter comes
            ' from the voucher type; registro_primer_ejemplar Integer.MinValue makes the row its
            ' own first copy; hoja and hojas are 1; the CAEI is empty with no expiry; registro is
            ' left Nothing so INSERT takes the next number.
            registro = INSERT(trs, TiposRegimenFacturacionENUM.FORMULARIO_PREIMPRESO, TiposFormaEmisionFacturaENUM.Manual, fecha, tipo_comprobante, oTIPOS_COMPROBANTE.SELECT_LETRA(tipo_comprobante), numero1, numero2, numero2, numero_cliente, condicion_iva, tipo_documento, numero_documento, nombre, calle, numero_casa, piso, dpto, localidad, cp, codigo_provincia, mail, _
                              condicion_venta, tipo_concepto_fe, fecha_desde, fecha_hasta, fecha_vence, porcentaje_descuento, importe_descuento, importe_gravado, importe_exento, importe_no_gravado, importe_iva, importe_impuestos_internos, _
                              importe_impuesto_iclygn, importe_impuesto_th, importe_percepcion_iva_no_categorizado, importe_percepcion_iva, importe_percepcion_iibb, importe_percepcion_municipal, importe_tasa_forestal, importe_otros_tributos, _
                              importe_total, importe_contado, redondeo_contable, 0, descripcion, numero_vendedor, tipo_control_entrega, numero_almacen, String.Empty, Date.MinValue, 0, 0, numero_caja, 0, 0, Integer.MinValue, numero_local_factura_nc, 1, 1, Integer.MinValue, numero_unidad_negocio, numero_establecimiento, _
                              tipo_moneda, cotizacion_moneda, tipo_cobranza_factura_credito, False, dsVENTAS_FACTURAS, Nothing, Nothing, Nothing, Nothing, Application.ProductVersion)
            ' The commit covers the header and every child; without it the Using block rolls
            ' everything back.
            trs.Commit()

        End Using

        Return registro

    End Function

    ''' <summary>
    ''' True when a non-deleted queued invoice of the current CUIT already has this voucher type and
    ''' number pair, in any local. Soft-deleted rows (BORRADO = 1) are ignored, so a number whose
    ''' invoice went through UPDATE_BORRADO_TRUE reads as free.
    ''' </summary>
    Public Shared Function EXISTE(ByVal tipo_comprobante As Short, ByVal numero1 As Integer, ByVal numero2 As Integer) As Boolean

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
                cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                cmd.Parameters.AddWithValue("@NUMERO2", numero2)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns one row's BORRADO flag; with no such row ExecuteScalar yields Nothing, which
    ''' converts to False, while a NULL flag would fail the conversion.
    ''' </summary>
    Public Shared Function SELECT_BORRADO(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            cnn.Open()
            Using cmd As New SqlCommand("SELECT BORRADO FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Soft-deletes one queued invoice and its treasury entry within trs: the entry, if any, is
    ''' marked through oCOLA_ASIENTOS_TESORERIA.UPDATE_BORRADO_TRUE with the same queue state, then
    ''' the header gets BORRADO 1, the given TIPO_ESTADO_COLA, F_BORR now and the current USUARIO.
    ''' Child rows are not touched.
    ''' </summary>
    Public Shared Sub UPDATE_BORRADO_TRUE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal tipo_estado_cola As TiposEstadoColaENUM)

        Dim registro_asiento_tesoreria As Integer

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            cnn.Open()
            ' The treasury entry is found by the link INSERT creates, the Ventas movement type
            ' plus the invoice's local and registro, read through trs; only the first matching row
            ' is used, and a missing row or NULL REGISTRO means no entry.
            Using cmd As New SqlCommand("SELECT REGISTRO FROM COLA_ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = " & TiposMovimientosTesoreriaENUM.Ventas & " AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
                Using dr As SqlDataReader = cmd.ExecuteReader()
                    If dr.Read Then
                        If Not IsDBNull(dr.Item(0)) Then
                            registro_asiento_tesoreria = Convert.ToInt32(dr.Item(0))
                        Else
                            registro_asiento_tesoreria = 0
                        End If
                    Else
                        registro_asiento_tesoreria = 0
                    End If
                    dr.Close()
                End Using
            End Using

        End Using

        ' 0 skips the treasury step, so an invoice without a cash part is soft-deleted on its own.
        If registro_asiento_tesoreria <> 0 Then
            oCOLA_ASIENTOS_TESORERIA.UPDATE_BORRADO_TRUE(trs, numero_local, registro_asiento_tesoreria, tipo_estado_cola)
        End If

        ' The caller chooses the new queue state; BORRADO = 1 alone already removes the row from
        ' EXISTE and from both pending counts.
        Using cmd As New SqlCommand("UPDATE COLA_VENTAS_FACTURAS SET BORRADO = @BORRADO, TIPO_ESTADO_COLA = @TIPO_ESTADO_COLA, F_BORR = @F_BORR, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@BORRADO", True)
            cmd.Parameters.AddWithValue("@TIPO_ESTADO_COLA", tipo_estado_cola)
            cmd.Parameters.AddWithValue("@F_BORR", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Reverses UPDATE_BORRADO_TRUE: finds the same treasury link, restores the entry through
    ''' oCOLA_ASIENTOS_TESORERIA.UPDATE_BORRADO_FALSE, then clears BORRADO and F_BORR on the header
    ''' while setting the given queue state and USUARIO.
    ''' </summary>
    Public Shared Sub UPDATE_BORRADO_FALSE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal tipo_estado_cola As TiposEstadoColaENUM)

        Dim registro_asiento_tesoreria As Integer

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            cnn.Open()
            Using cmd As New SqlCommand("SELECT REGISTRO FROM COLA_ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = " & TiposMovimientosTesoreriaENUM.Ventas & " AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
                Using dr As SqlDataReader = cmd.ExecuteReader()
                    If dr.Read Then
                        If Not IsDBNull(dr.Item(0)) Then
                            registro_asiento_tesoreria = Convert.ToInt32(dr.Item(0))
                        Else
                            registro_asiento_tesoreria = 0
                        End If
                    Else
                        registro_asiento_tesoreria = 0
                    End If
                    dr.Close()
                End Using
            End Using

        End Using

        If registro_asiento_tesoreria <> 0 Then
            oCOLA_ASIENTOS_TESORERIA.UPDATE_BORRADO_FALSE(trs, numero_local, registro_asiento_tesoreria, tipo_estado_cola)
        End If

        Using cmd As New SqlCommand("UPDATE COLA_VENTAS_FACTURAS SET BORRADO = @BORRADO, TIPO_ESTADO_COLA = @TIPO_ESTADO_COLA, F_BORR = @F_BORR, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@BORRADO", False)
            cmd.Parameters.AddWithValue("@TIPO_ESTADO_COLA", tipo_estado_cola)
            ' F_BORR returns to NULL so a restored row carries no deletion time; F_MODI is left as
            ' it was.
            cmd.Parameters.AddWithValue("@F_BORR", DBNull.Value)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Physically removes one queued invoice within trs: its treasury entry, the header and the
    ''' rows of seven child tables under the same key. Unlike the soft delete nothing remains to
    ''' restore, and a rollback of trs by the caller is the only undo.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

        Dim registro_asiento_tesoreria As Integer
        Dim tipo_comprobante As Short

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            cnn.Open()
            ' Same treasury lookup as the soft-delete methods, with the key values written into
            ' the SQL text; they are all numeric arguments, so the text holds only digits.
            Using cmd As New SqlCommand("SELECT REGISTRO FROM COLA_ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND TIPO_MOVIMIENTO = " & TiposMovimientosTesoreriaENUM.Ventas & " AND NUMERO_LOCAL_MOVIMIENTO = " & numero_local & " AND REGISTRO_MOVIMIENTO = " & registro, trs.Connection, trs)
                Using dr As SqlDataReader = cmd.ExecuteReader()
                    If dr.Read Then
                        If Not IsDBNull(dr.Item(0)) Then
                            registro_asiento_tesoreria = Convert.ToInt32(dr.Item(0))
                        Else
                            registro_asiento_tesoreria = 0
                        End If
                    Else
                        registro_asiento_tesoreria = 0
                    End If
                    dr.Close()
                End Using
            End Using
        End Using

        ' Requires the header to exist: with no row, Read returns False and the Item access in
        ' SELECT_TIPO_COMPROBANTE throws before anything is deleted.
        tipo_comprobante = SELECT_TIPO_COMPROBANTE(numero_local, registro)

        ' The treasury entry goes first; when none was found (0) only the invoice rows are
        ' deleted.
        If registro_asiento_tesoreria <> 0 Then
            oCOLA_ASIENTOS_TESORERIA.DELETE(trs, numero_local, registro_asiento_tesoreria)
        End If

        ' The header and each child table are deleted by separate statements on the same key; a
        ' table with no rows for this key is simply left unchanged.
        Using cmd As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_ERRORES WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Delivery note links are removed from this database only; the central transaction INSERT
        ' uses for them is not involved here.
        Using cmd As New SqlCommand("DELETE FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using


    End Sub

    ''' <summary>
    ''' Counts the current CUIT's non-deleted Pendiente rows across all locals. FLAG_ARCHIVAR must
    ''' be 1 unless P_NUMERO_LOCAL is 0, in which case the flag is ignored: with P_NUMERO_LOCAL 0,
    ''' rows with flag 0 and flag 1 are both counted; with P_NUMERO_LOCAL 3 only flag-1 rows are.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD_PENDIENTES() As Long
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            cnn.Open()
            Using mCommand As New SqlCommand("
            SELECT 
            COUNT(*) 
            FROM COLA_VENTAS_FACTURAS 
            WHERE 
            (FLAG_ARCHIVAR = 1 OR @P_NUMERO_LOCAL = 0) AND 
            REGISTRO_CUIT = @REGISTRO_CUIT AND 
            BORRADO = 0 AND 
            TIPO_ESTADO_COLA = @TIPO_ESTADO_COLA
            ", cnn)
                mCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                mCommand.Parameters.AddWithValue("@P_NUMERO_LOCAL", P_NUMERO_LOCAL)
                mCommand.Parameters.AddWithValue("@TIPO_ESTADO_COLA", TiposEstadoColaENUM.Pendiente)
                ' COUNT(*) comes back as an int boxed in Object and is widened to Long on return.
                Return mCommand.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CANTIDAD_PENDIENTES(ByVal tipo_forma_emision As TiposFormaEmisionFacturaENUM) As Long
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            cnn.Open()
            Using cmd As New SqlCommand("
         SELECT COUNT(*) 
         FROM COLA_VENTAS_FACTURAS 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND 
         NUMERO_LOCAL = @NUMERO_LOCAL AND 
         BORRADO = 0 AND 
         (FLAG_ARCHIVAR = 1 OR @NUMERO_LOCAL = 0) AND 
         TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION AND 
         TIPO_ESTADO_COLA = @TIPO_ESTADO_COLA", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", P_NUMERO_LOCAL)
                cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
                cmd.Parameters.AddWithValue("@TIPO_ESTADO_COLA", TiposEstadoColaENUM.Pendiente)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads one field through a data reader; Read's result is not checked, so a missing row throws
    ''' at Item, and the value is converted implicitly to Short.
    ''' </summary>
    Public Shared Function SELECT_TIPO_COMPROBANTE(ByVal numero_local As Byte, ByVal registro As Integer) As Short
        Using sqlcnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            sqlcnn.Open()
            Using sqlcmd As New SqlCommand("SELECT TIPO_COMPROBANTE FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlcnn)
                Dim sqldr As SqlDataReader = sqlcmd.ExecuteReader
                sqldr.Read()
                Dim tipo_comprobante As Short = sqldr.Item(0)
                sqldr.Close()
                Return tipo_comprobante
            End Using
        End Using
    End Function

    ''' <summary>
    ''' NUMERO1 is an INT column returned as Short; Convert.ToInt16 throws OverflowException above
    ''' 32767, and a missing row throws at Item.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1(ByVal numero_local As Byte, ByVal registro As Integer) As Short
        Using sqlcnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            sqlcnn.Open()
            Using sqlcmd As New SqlCommand("SELECT NUMERO1 FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlcnn)
                Dim sqldr As SqlDataReader = sqlcmd.ExecuteReader
                sqldr.Read()
                Dim numero1 As Short = Convert.ToInt16(sqldr.Item(0))
                sqldr.Close()
                Return numero1
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Uses ExecuteScalar, so a missing row returns Nothing, which converts to 0 instead of
    ''' throwing; a NULL NUMERO2 would fail the conversion.
    ''' </summary>
    Public Shared Function SELECT_NUMERO2(ByVal numero_local As Byte, ByVal registro As Integer) As Integer
        Using sqlcnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            sqlcnn.Open()
            Using sqlcmd As New SqlCommand("SELECT NUMERO2 FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlcnn)
                Return sqlcmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' CDate on a NULL FECHA throws, and a missing row throws at Item.
    ''' </summary>
    Public Shared Function SELECT_FECHA(ByVal numero_local As Byte, ByVal registro As Integer) As Date
        Using sqlcnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            sqlcnn.Open()
            Using sqlcmd As New SqlCommand("SELECT FECHA FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlcnn)
                Dim sqldr As SqlDataReader = sqlcmd.ExecuteReader
                sqldr.Read()
                Dim fecha As Date = CDate(sqldr.Item(0))
                sqldr.Close()
                Return fecha
            End Using
        End Using
    End Function

    ''' <summary>
    ''' CBool of DBNull throws, so the stored flag must be non-NULL; INSERT always writes True.
    ''' </summary>
    Public Shared Function SELECT_FLAG_ARCHIVAR(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean
        Using sqlcnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            sqlcnn.Open()
            Using sqlcmd As New SqlCommand("SELECT FLAG_ARCHIVAR FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlcnn)
                Dim sqldr As SqlDataReader = sqlcmd.ExecuteReader
                sqldr.Read()
                Dim flag_archivar As Boolean = CBool(sqldr.Item(0))
                sqldr.Close()
                Return flag_archivar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' True when any queued row of the current CUIT names this client, soft-deleted rows included,
    ''' since the query has no BORRADO filter.
    ''' </summary>
    Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Integer) As Boolean

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND  NUMERO_CLIENTE = " & numero_cliente, cnn)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns one row's queue state; CInt of Nothing is 0, so a missing row yields the enum's zero
    ''' value rather than an exception.
    ''' </summary>
    Public Shared Function SELECT_TIPO_ESTADO_COLA(ByVal numero_local As Byte, ByVal registro As Integer) As TiposEstadoColaENUM

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER())
            cnn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_ESTADO_COLA FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return CInt(cmd.ExecuteScalar())
            End Using
        End Using

    End Function

End Class
