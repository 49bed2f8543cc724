' Writes one sales invoice and its dependent rows inside the caller's transaction trs, and returns
' the record number it used. INSERT first settles the record number, the comprobante sign and the
' company's IVA condition. It then inserts the VENTAS_FACTURAS header, turning sentinel arguments
' into NULL and multiplying amounts by the sign. Next it walks the child tables of
' dsVENTAS_FACTURAS (items, associated comprobantes, taxes, errors, remitos, pedidos, facturas)
' and writes each under the same NUMERO_LOCAL and registro, adding treasury, imputation and stock
' steps when the arguments call for them. The sign steps change rows of dsVENTAS_FACTURAS in
' place, and this method does not commit or roll back trs itself.
Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

Partial Public Class oVENTAS_FACTURAS

    Public Shared Function INSERT(ByRef trs As SqlTransaction, ByVal tipo_regimen_facturacion As TiposRegimenFacturacionENUM,
                                  ByVal tipo_forma_emision As TiposFormaEmisionFacturaENUM, ByVal fecha As Date,
                                  ByVal tipo_comprobante As Short,
                                  ByVal letra As String, ByVal Numero1 As Integer, ByVal numero2 As Integer, ByVal numero2_hasta As Integer,
                                  ByVal numero_cliente As Object, ByVal condicion_iva As TiposCondicionIVAClientesENUM,
                                  ByVal tipo_documento As Short, ByVal numero_documento As String,
                                  ByVal nombre As String,
                                  ByVal calle As String,
                                  ByVal numero_casa As String,
                                  ByVal piso As String,
                                  ByVal dpto As String,
                                  ByVal localidad As String,
                                  ByVal cp As String, ByVal codigo_provincia As Short,
                                  ByVal mail As String, ByVal condicion_venta As TiposCondicionVentaENUM, ByVal tipo_concepto_fe As TiposConceptoFacturaVentaENUM,
                                  ByVal fecha_desde As Object, ByVal fecha_hasta As Object, ByVal fecha_vence As Object,
                                  ByVal porcentaje_descuento As Decimal, ByVal importe_descuento As Decimal,
                                  ByVal importe_gravado As Decimal, ByVal importe_exento As Decimal,
                                  ByVal importe_no_gravado As Decimal, ByVal importe_iva As Decimal,
                                  ByVal importe_impuestos_internos As Decimal,
                                  ByVal importe_impuesto_iclygn As Decimal, ByVal importe_impuesto_th As Decimal,
                                  ByVal importe_percepcion_iva_no_categorizado As Decimal, ByVal importe_percepcion_iva As Decimal,
                                  ByVal importe_percepcion_iibb As Decimal, ByVal importe_percepcion_municipal As Decimal,
                                  ByVal importe_tasa_forestal As Decimal,
                                  ByVal importe_otros_tributos As Decimal, ByVal importe_total As Decimal, ByVal importe_contado As Decimal,
                                  ByVal redondeo_contable As Decimal,
                                  ByVal redondeo_fiscal As Decimal,
                                  ByVal descripcion As String, ByVal numero_vendedor As Integer,
                                  ByVal tipo_control_entrega As TiposControlEntregaFacturaVentaENUM,
                                  ByVal numero_almacen As Short, ByVal numero_caei As String, ByVal fecha_vence_caei As Object,
                                  ByVal importe_pagado As Decimal, ByVal importe_otros_creditos As Decimal,
                                  ByVal numero_caja As Short, ByVal numero_cierre_caja As Integer,
                                  ByVal numero_local_factura_nc As Byte, ByVal registro_factura_nc As Object, ByVal registro_presupuesto As Object,
                                  ByVal hoja As Byte, ByVal hojas As Byte, ByVal registro_primer_ejemplar As Integer, ByVal numero_unidad_negocio As Byte, ByVal numero_establecimiento As Short, ByVal tipo_moneda As TiposMonedaENUM, ByVal cotizacion_moneda As Decimal,
                                  ByVal tipo_cobranza_factura_credito As TiposCobranzaFacturaCreditoENUM,
                                  ByVal anulado As Boolean,
                                  ByVal dsVENTAS_FACTURAS As DataSetVENTAS_FACTURAS, ByVal dtVENTAS_FACTURAS_ERRORES As DataTable, ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA,
                                  ByVal RetencionSufridaIVA As TRetencionSufridaIVA, ByVal registro As Object,
                                  ByVal ProductVersion As String
                                  ) As Integer
        ' Empties LogStringBuilder before any work, so text from an earlier call does not carry
        ' into this one.
        LogStringBuilder.Clear()

        ' Holds the SIGNO of tipo_comprobante read below; the header amounts and the item rows are
        ' multiplied by it, and taxes, remitos and pedidos are negated when it is below zero.
        Dim signo As Integer
        ' The company's own IVA condition, read from TABLA_CUITS for REGISTRO_CUIT and stored in
        ' the header as CONDICION_IVA_EMPRESA, separate from the customer's condicion_iva
        ' argument.
        Dim condicion_iva_empresa As TiposCondicionIvaEmpresasENUM
        ' A caller that already holds a record number passes it in registro, and it is used as is;
        ' whichever value results becomes the key for the header and every child insert below.
        If registro Is Nothing Then

            ' The next record number is MAX(REGISTRO) + 1 within REGISTRO_CUIT and
            ' NUMERO_LOCAL. For example, a highest value of 41 gives 42, and ISNULL makes an
            ' empty set give 1. This query runs inside trs and keeps its range locked until trs
            ' ends. It only runs when the caller passes registro as Nothing.
            Using comand As New SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM VENTAS_FACTURAS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
                ' REGISTRO_CUIT and P_NUMERO_LOCAL scope the numbering, and the same pair is
                ' written as the first two columns of the header row, so the new number is unique
                ' within that pair.
                comand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                comand.Parameters.AddWithValue("@NUMERO_LOCAL", P_NUMERO_LOCAL)
                registro = CInt(comand.ExecuteScalar()) + 1
            End Using
        End If

        signo = oTIPOS_COMPROBANTE.SELECT_SIGNO(tipo_comprobante)

        ' Reads SIGNO for the comprobante type on trs's connection and inside trs; signo keeps
        ' this value for the rest of the method. With SIGNO -1, an importe_total of 121.00 is
        ' stored as -121.00.
        Using comand As New SqlCommand("SELECT SIGNO FROM TIPOS_COMPROBANTE WHERE TIPO = @TIPO", trs.Connection, trs)
            comand.Parameters.AddWithValue("@TIPO", tipo_comprobante)
            signo = CInt(comand.ExecuteScalar())
        End Using

        ' A DBNull CONDICION_IVA for this REGISTRO_CUIT would make CByte throw, and the exception
        ' ends the method before the header is written.
        Using comand As New SqlCommand("SELECT CONDICION_IVA FROM TABLA_CUITS WHERE REGISTRO = @REGISTRO", trs.Connection, trs)
            comand.Parameters.AddWithValue("@REGISTRO", REGISTRO_CUIT)
            condicion_iva_empresa = CByte(comand.ExecuteScalar())
        End Using

        ' The column list and the VALUES list must stay in the same order and count, and every
        ' @name used here needs exactly one AddWithValue below. AddWithValue infers the SQL type
        ' from the .NET value, so a missing value has to be passed as DBNull.Value and not as
        ' Nothing.
        Using comand As New SqlCommand("INSERT INTO VENTAS_FACTURAS " &
            "(REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, REGISTRO_PRIMER_EJEMPLAR, TIPO_REGIMEN_FACTURACION, CONDICION_IVA_EMPRESA, TIPO_FORMA_EMISION, TIPO_INTERNO, FECHA, TIPO_COMPROBANTE, LETRA, NUMERO1, NUMERO2, NUMERO2_HASTA, " &
            "NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA, REGISTRO_PRESUPUESTO, " &
            "NUMERO_CLIENTE, CONDICION_IVA, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NOMBRE, CALLE, NUMERO_CASA, PISO, DPTO, LOCALIDAD, CP, CODIGO_PROVINCIA, MAIL, CONDICION_VENTA, TIPO_CONCEPTO_FE, " &
            "FECHA_DESDE, FECHA_HASTA, FECHA_VENCE, PORCENTAJE_DESCUENTO, IMPORTE_DESCUENTO, " &
            "IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, IMPORTE_PERCEPCION_IVA, IMPORTE_PERCEPCION_IIBB, IMPORTE_PERCEPCION_MUNICIPAL, IMPORTE_TASA_FORESTAL, " &
            "IMPORTE_OTROS_TRIBUTOS, IMPORTE_TOTAL, IMPORTE_CONTADO, REDONDEO_CONTABLE, REDONDEO_FISCAL, " &
            "DESCRIPCION, NUMERO_VENDEDOR, TIPO_CONTROL_ENTREGA, NUMERO_ALMACEN, NUMERO_CAEI, FECHA_VENCE_CAEI, IMPORTE_PAGADO, IMPORTE_OTROS_CREDITOS, HOJA, HOJAS, NUMERO_CAJA, NUMERO_CIERRE_CAJA, INCOBRABLE, " &
            "NUMERO_UNIDAD_NEGOCIO, NUMERO_ESTABLECIMIENTO, " &
            " TIPO_ESTADO_FACTURA_CREDITO," &
             "VENDEDOR_NUMERO_PROVEEDOR, VENDEDOR_IMPORTE_TOTAL," &
            "VENDEDOR_IMPORTE_FACTURADO," &
            "TIPO_MONEDA, COTIZACION_MONEDA, TIPO_COBRANZA_FACTURA_CREDITO, ANULADO, " &
            "F_ALTA, USUARIO, TERMINAL, BORRADO, FLAG_ARCHIVAR, NUMERO_TRANSMISION, VER) " &
            "VALUES " &
            "(@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @REGISTRO_PRIMER_EJEMPLAR, @TIPO_REGIMEN_FACTURACION, @CONDICION_IVA_EMPRESA, @TIPO_FORMA_EMISION, @TIPO_INTERNO, @FECHA, @TIPO_COMPROBANTE, @LETRA, @NUMERO1, @NUMERO2, @NUMERO2_HASTA, " &
            "@NUMERO_LOCAL_FACTURA, @REGISTRO_FACTURA, @REGISTRO_PRESUPUESTO, " &
            "@NUMERO_CLIENTE, @CONDICION_IVA, @TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, @NOMBRE, @CALLE, @NUMERO_CASA, @PISO, @DPTO, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @MAIL, @CONDICION_VENTA, @TIPO_CONCEPTO_FE, " &
            "@FECHA_DESDE, @FECHA_HASTA, @FECHA_VENCE, @PORCENTAJE_DESCUENTO, @IMPORTE_DESCUENTO, " &
            "@IMPORTE_GRAVADO, @IMPORTE_EXENTO, @IMPORTE_NO_GRAVADO, @IMPORTE_IVA, @IMPORTE_IMPUESTOS_INTERNOS, @IMPORTE_IMPUESTO_ICLYGN, @IMPORTE_IMPUESTO_TH, @IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, @IMPORTE_PERCEPCION_IVA, @IMPORTE_PERCEPCION_IIBB, @IMPORTE_PERCEPCION_MUNICIPAL, @IMPORTE_TASA_FORESTAL, " &
            "@IMPORTE_OTROS_TRIBUTOS, @IMPORTE_TOTAL, @IMPORTE_CONTADO, @REDONDEO_CONTABLE, @REDONDEO_FISCAL, " &
            "@DESCRIPCION, @NUMERO_VENDEDOR, @TIPO_CONTROL_ENTREGA, @NUMERO_ALMACEN, @NUMERO_CAEI, @FECHA_VENCE_CAEI, @IMPORTE_PAGADO, @IMPORTE_OTROS_CREDITOS, @HOJA, @HOJAS, @NUMERO_CAJA, @NUMERO_CIERRE_CAJA, @INCOBRABLE, " &
            "@NUMERO_UNIDAD_NEGOCIO, @NUMERO_ESTABLECIMIENTO,  @TIPO_ESTADO_FACTURA_CREDITO," &
            "@VENDEDOR_NUMERO_PROVEEDOR, @VENDEDOR_IMPORTE_TOTAL," &
            "@VENDEDOR_IMPORTE_FACTURADO," &
            "@TIPO_MONEDA, @COTIZACION_MONEDA, @TIPO_COBRANZA_FACTURA_CREDITO, @ANULADO, " &
            "@F_ALTA, @USUARIO, @TERMINAL, @BORRADO, @FLAG_ARCHIVAR, @NUMERO_TRANSMISION,@VER)", trs.Connection, trs)
            comand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comand.Parameters.AddWithValue("@NUMERO_LOCAL", P_NUMERO_LOCAL)
            ' registro is an Object here, either the number computed above or the one the caller
            ' passed.
            comand.Parameters.AddWithValue("@REGISTRO", registro)
            ' Integer.MinValue means no first copy was given, so the row points to itself. With
            ' registro 42 and registro_primer_ejemplar Integer.MinValue, REGISTRO_PRIMER_EJEMPLAR
            ' is 42. Passing 42 for a later sheet stores 42 there while that sheet gets its own
            ' registro.
            If registro_primer_ejemplar = Integer.MinValue Then
                comand.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            Else
                comand.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro_primer_ejemplar)
            End If
            comand.Parameters.AddWithValue("@TIPO_REGIMEN_FACTURACION", tipo_regimen_facturacion)
            comand.Parameters.AddWithValue("@CONDICION_IVA_EMPRESA", condicion_iva_empresa)
            comand.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            ' TIPO_INTERNO is always Normal for invoices written through this method; the caller
            ' cannot choose it.
            comand.Parameters.AddWithValue("@TIPO_INTERNO", TiposInternoFacturaENUM.Normal)
            comand.Parameters.AddWithValue("@FECHA", fecha)
            comand.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            comand.Parameters.AddWithValue("@LETRA", letra)
            comand.Parameters.AddWithValue("@NUMERO1", Numero1)
            comand.Parameters.AddWithValue("@NUMERO2", numero2)
            comand.Parameters.AddWithValue("@NUMERO2_HASTA", numero2_hasta)
            ' Three forms mean "no related invoice": Nothing, DBNull.Value, or a value whose CInt
            ' is Integer.MinValue. Each stores NULL. REGISTRO_FACTURA and NUMERO_LOCAL_FACTURA are
            ' always set or cleared together, so numero_local_factura_nc is ignored when no
            ' registro is given. A value CInt cannot convert throws.
            If registro_factura_nc IsNot Nothing Then
                If registro_factura_nc IsNot DBNull.Value Then
                    If CInt(registro_factura_nc) <> Integer.MinValue Then
                        comand.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura_nc)
                        comand.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura_nc)
                    Else
                        comand.Parameters.AddWithValue("@REGISTRO_FACTURA", DBNull.Value)
                        comand.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", DBNull.Value)
                    End If
                Else
                    comand.Parameters.AddWithValue("@REGISTRO_FACTURA", DBNull.Value)
                    comand.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", DBNull.Value)
                End If
            Else
                comand.Parameters.AddWithValue("@REGISTRO_FACTURA", DBNull.Value)
                comand.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", DBNull.Value)
            End If
            ' Same three-way null check as registro_factura_nc: Nothing, DBNull.Value and
            ' Integer.MinValue all store NULL in REGISTRO_PRESUPUESTO.
            If registro_presupuesto IsNot Nothing Then
                If registro_presupuesto IsNot DBNull.Value Then
                    If CInt(registro_presupuesto) <> Integer.MinValue Then
                        comand.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", registro_presupuesto)
                    Else
                        comand.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", DBNull.Value)
                    End If
                Else
                    comand.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", DBNull.Value)
                End If
            Else
                comand.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", DBNull.Value)
            End If
            ' numero_cliente is an Object so callers can pass DBNull or Nothing. Integer.MinValue
            ' also stores NULL, which allows an invoice row with no customer number.
            If numero_cliente IsNot Nothing Then
                If numero_cliente IsNot DBNull.Value Then
                    If CInt(numero_cliente) <> Integer.MinValue Then
                        comand.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                    Else
                        comand.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                    End If
                Else
                    comand.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                End If
            Else
                comand.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If
            comand.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            comand.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            ' When tipo_documento is 99, NUMERO_DOCUMENTO is stored as NULL whatever string the
            ' caller passed; every other type stores the string as given.
            If tipo_documento <> 99 Then
                comand.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            Else
                comand.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
            End If
            comand.Parameters.AddWithValue("@NOMBRE", nombre)
            comand.Parameters.AddWithValue("@CALLE", calle)
            comand.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            comand.Parameters.AddWithValue("@PISO", piso)
            comand.Parameters.AddWithValue("@DPTO", dpto)
            comand.Parameters.AddWithValue("@LOCALIDAD", localidad)
            comand.Parameters.AddWithValue("@CP", cp)
            ' Short.MinValue is the "no province" sentinel and becomes NULL.
            If codigo_provincia <> Short.MinValue Then
                comand.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                comand.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            comand.Parameters.AddWithValue("@MAIL", mail)
            comand.Parameters.AddWithValue("@CONDICION_VENTA", condicion_venta)
            comand.Parameters.AddWithValue("@TIPO_CONCEPTO_FE", tipo_concepto_fe)
            ' Dates use Date.MinValue as their sentinel, alongside Nothing and DBNull.Value; all
            ' three store NULL. CDate throws on an Object that is not a date.
            If fecha_desde IsNot Nothing Then
                If fecha_desde IsNot DBNull.Value Then
                    If CDate(fecha_desde) <> Date.MinValue Then
                        comand.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
                    Else
                        comand.Parameters.AddWithValue("@FECHA_DESDE", DBNull.Value)
                    End If
                Else
                    comand.Parameters.AddWithValue("@FECHA_DESDE", DBNull.Value)
                End If
            Else
                comand.Parameters.AddWithValue("@FECHA_DESDE", DBNull.Value)
            End If
            ' Same null handling as FECHA_DESDE.
            If fecha_hasta IsNot Nothing Then
                If fecha_hasta IsNot DBNull.Value Then
                    If CDate(fecha_hasta) <> Date.MinValue Then
                        comand.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
                    Else
                        comand.Parameters.AddWithValue("@FECHA_HASTA", DBNull.Value)
                    End If
                Else
                    comand.Parameters.AddWithValue("@FECHA_HASTA", DBNull.Value)
                End If
            Else
                comand.Parameters.AddWithValue("@FECHA_HASTA", DBNull.Value)
            End If
            ' Same null handling as FECHA_DESDE.
            If fecha_vence IsNot Nothing Then
                If fecha_vence IsNot DBNull.Value Then
                    If CDate(fecha_vence) <> Date.MinValue Then
                        comand.Parameters.AddWithValue("@FECHA_VENCE", fecha_vence)
                    Else
                        comand.Parameters.AddWithValue("@FECHA_VENCE", DBNull.Value)
                    End If
                Else
                    comand.Parameters.AddWithValue("@FECHA_VENCE", DBNull.Value)
                End If
            Else
                comand.Parameters.AddWithValue("@FECHA_VENCE", DBNull.Value)
            End If
            ' The percentage is stored unsigned, while each amount from here on is multiplied by
            ' signo. With signo -1, a 10 percent discount of 12.10 stores PORCENTAJE_DESCUENTO 10
            ' and IMPORTE_DESCUENTO -12.10.
            comand.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
            comand.Parameters.AddWithValue("@IMPORTE_DESCUENTO", importe_descuento * signo)
            comand.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado * signo)
            comand.Parameters.AddWithValue("@IMPORTE_EXENTO", importe_exento * signo)
            comand.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", importe_no_gravado * signo)
            comand.Parameters.AddWithValue("@IMPORTE_IVA", importe_iva * signo)
            comand.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", importe_impuestos_internos * signo)
            comand.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", importe_impuesto_iclygn * signo)
            comand.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", importe_impuesto_th * signo)
            comand.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO", importe_percepcion_iva_no_categorizado * signo)
            comand.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA", importe_percepcion_iva * signo)
            comand.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IIBB", importe_percepcion_iibb * signo)
            comand.Parameters.AddWithValue("@IMPORTE_PERCEPCION_MUNICIPAL", importe_percepcion_municipal * signo)
            comand.Parameters.AddWithValue("@IMPORTE_TASA_FORESTAL", importe_tasa_forestal * signo)
            comand.Parameters.AddWithValue("@IMPORTE_OTROS_TRIBUTOS", importe_otros_tributos * signo)
            ' importe_total gets the same sign as its parts, so the stored parts and total keep
            ' the relation the caller gave them, whichever sign the comprobante has.
            comand.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total * signo)
            comand.Parameters.AddWithValue("@IMPORTE_CONTADO", importe_contado * signo)
            comand.Parameters.AddWithValue("@REDONDEO_CONTABLE", redondeo_contable * signo)
            comand.Parameters.AddWithValue("@REDONDEO_FISCAL", redondeo_fiscal * signo)
            comand.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' Integer.MinValue is the "no seller" sentinel and becomes NULL.
            If numero_vendedor <> Integer.MinValue Then
                comand.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            Else
                comand.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
            End If
            comand.Parameters.AddWithValue("@TIPO_CONTROL_ENTREGA", tipo_control_entrega)
            ' Short.MinValue is the "no warehouse" sentinel and becomes NULL.
            If numero_almacen <> Short.MinValue Then
                comand.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            Else
                comand.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
            End If
            ' NUMERO_CAEI is stored as passed, with no sentinel check.
            comand.Parameters.AddWithValue("@NUMERO_CAEI", numero_caei)
            ' Same null handling as the other dates, applied to the CAEI expiry.
            If fecha_vence_caei IsNot Nothing Then
                If fecha_vence_caei IsNot DBNull.Value Then
                    If CDate(fecha_vence_caei) <> Date.MinValue Then
                        comand.Parameters.AddWithValue("@FECHA_VENCE_CAEI", fecha_vence_caei)
                    Else
                        comand.Parameters.AddWithValue("@FECHA_VENCE_CAEI", DBNull.Value)
                    End If
                Else
                    comand.Parameters.AddWithValue("@FECHA_VENCE_CAEI", DBNull.Value)
                End If
            Else
                comand.Parameters.AddWithValue("@FECHA_VENCE_CAEI", DBNull.Value)
            End If
            ' Paid and other-credit amounts are signed like the invoice amounts above.
            comand.Parameters.AddWithValue("@IMPORTE_PAGADO", importe_pagado * signo)
            comand.Parameters.AddWithValue("@IMPORTE_OTROS_CREDITOS", importe_otros_creditos * signo)
            comand.Parameters.AddWithValue("@HOJA", hoja)
            comand.Parameters.AddWithValue("@HOJAS", hojas)
            ' Short.MinValue is the "no cash register" sentinel and becomes NULL.
            If numero_caja <> Short.MinValue Then
                comand.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            Else
                comand.Parameters.AddWithValue("@NUMERO_CAJA", DBNull.Value)
            End If
            ' Integer.MinValue is the "no cash closing" sentinel and becomes NULL.
            If numero_cierre_caja <> Integer.MinValue Then
                comand.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
            Else
                comand.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", DBNull.Value)
            End If
            ' INCOBRABLE always starts False for a new invoice.
            comand.Parameters.AddWithValue("@INCOBRABLE", False)
            ' numero_unidad_negocio is a Byte, which cannot hold a negative sentinel, so 0 is the
            ' value that means none and becomes NULL.
            If numero_unidad_negocio <> 0 Then
                comand.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            Else
                comand.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
            End If
            ' Short.MinValue is the "no establishment" sentinel and becomes NULL.
            If numero_establecimiento <> Short.MinValue Then
                comand.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
            Else
                comand.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", DBNull.Value)
            End If
            ' The credit-invoice state and the three VENDEDOR_ columns get fixed starting values,
            ' and no argument can change them.
            comand.Parameters.AddWithValue("@TIPO_ESTADO_FACTURA_CREDITO", TiposEstadoFacturasCreditoENUM.Nulo)
            comand.Parameters.AddWithValue("@VENDEDOR_NUMERO_PROVEEDOR", DBNull.Value)
            comand.Parameters.AddWithValue("@VENDEDOR_IMPORTE_TOTAL", 0)
            comand.Parameters.AddWithValue("@VENDEDOR_IMPORTE_FACTURADO", 0)
            comand.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
            comand.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
            ' An enum value of 0 stores NULL in TIPO_COBRANZA_FACTURA_CREDITO; any other value is
            ' stored as given.
            If tipo_cobranza_factura_credito <> 0 Then
                comand.Parameters.AddWithValue("@TIPO_COBRANZA_FACTURA_CREDITO", tipo_cobranza_factura_credito)
            Else
                comand.Parameters.AddWithValue("@TIPO_COBRANZA_FACTURA_CREDITO", DBNull.Value)
            End If
            comand.Parameters.AddWithValue("@ANULADO", anulado)
            ' F_ALTA uses this machine's clock, not the server's, and TERMINAL records this
            ' machine's name.
            comand.Parameters.AddWithValue("@F_ALTA", Date.Now())
            comand.Parameters.AddWithValue("@USUARIO", USUARIO)
            comand.Parameters.AddWithValue("@TERMINAL", Environment.MachineName)
            comand.Parameters.AddWithValue("@BORRADO", False)
            comand.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' NUMERO_TRANSMISION is read through trs while the header parameters are being built,
            ' so the counter read is part of the same transaction as the insert.
            comand.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
            comand.Parameters.AddWithValue("@VER", ProductVersion)
            ' A failing insert throws here, before any child row is written, and the exception
            ' leaves trs for the caller to end.
            comand.ExecuteNonQuery()
        End Using

        'ANTES DEL FOR.. COMO LO MULTIPLICA POR EL SIGNO, EN EL POSTERIOR INSERT DE ITEMS EL SIGNO VA EN 1
        'POR LO TANTO EL SIGNO QUEDA AL REVEZ!!!! CORREGI!!
        For Each VENTAS_FACTURAS_ITEMSRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS
            ' The signs are applied to the caller's item rows in place, before the item inserts
            ' below read them. CANTIDAD 3 with signo -1 becomes -3. Prices, percentages and
            ' CANTIDAD_ANULADO are left unsigned, and the caller's dataset keeps the flipped
            ' values after the method returns.
            VENTAS_FACTURAS_ITEMSRow.CANTIDAD *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_BONIFICACION *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_DESCUENTO *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_GRAVADO *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_EXENTO *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_NO_GRAVADO *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_IVA *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_IMPUESTOS_INTERNOS *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_IMPUESTO_ICLYGN *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_IMPUESTO_TH *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_TOTAL *= signo
            VENTAS_FACTURAS_ITEMSRow.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO *= signo
            VENTAS_FACTURAS_ITEMSRow.CANTIDAD_REMITIDO *= signo
        Next

        For Each VENTAS_FACTURAS_ITEMSRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS
            ' Nothing assigned to a Date is Date.MinValue in Visual Basic, so an item with a null
            ' FECHA_PRECIO_COMPRA reaches the item insert as Date.MinValue.
            Dim fp As Date
            If Not VENTAS_FACTURAS_ITEMSRow.IsFECHA_PRECIO_COMPRANull Then
                fp = VENTAS_FACTURAS_ITEMSRow.FECHA_PRECIO_COMPRA
            Else
                fp = Nothing
            End If
            ' Each item is written under the header's P_NUMERO_LOCAL and registro, with its
            ' RENGLON, and receives the amounts already multiplied by signo in the loop above.
            oVENTAS_FACTURAS_ITEMS.INSERT(trs, P_NUMERO_LOCAL, registro, VENTAS_FACTURAS_ITEMSRow.RENGLON, VENTAS_FACTURAS_ITEMSRow.CODIGO,
                                          VENTAS_FACTURAS_ITEMSRow.DESCRIPCION, VENTAS_FACTURAS_ITEMSRow.TIPO_UNIDAD_MEDIDA, VENTAS_FACTURAS_ITEMSRow.UNIDAD_MEDIDA,
                                          VENTAS_FACTURAS_ITEMSRow.CANTIDAD, VENTAS_FACTURAS_ITEMSRow.PRECIO, VENTAS_FACTURAS_ITEMSRow.PRECIO_NETO, VENTAS_FACTURAS_ITEMSRow.PRECIO_TABLA_ITEMS,
                                          VENTAS_FACTURAS_ITEMSRow.PORCENTAJE_BONIFICACION, VENTAS_FACTURAS_ITEMSRow.TIPO_PORCENTAJE_IVA, VENTAS_FACTURAS_ITEMSRow.PORCENTAJE_IVA,
                                          VENTAS_FACTURAS_ITEMSRow.PORCENTAJE_IMPUESTO_INTERNO, VENTAS_FACTURAS_ITEMSRow.IMPUESTO_INTERNO_FIJO,
                                          VENTAS_FACTURAS_ITEMSRow.IMPUESTO_ICLYGN, VENTAS_FACTURAS_ITEMSRow.IMPUESTO_TH,
                                          VENTAS_FACTURAS_ITEMSRow.IMPORTE_BONIFICACION, VENTAS_FACTURAS_ITEMSRow.IMPORTE_DESCUENTO, VENTAS_FACTURAS_ITEMSRow.IMPORTE_GRAVADO, VENTAS_FACTURAS_ITEMSRow.IMPORTE_EXENTO,
                                          VENTAS_FACTURAS_ITEMSRow.IMPORTE_NO_GRAVADO, VENTAS_FACTURAS_ITEMSRow.IMPORTE_IVA, VENTAS_FACTURAS_ITEMSRow.IMPORTE_IMPUESTOS_INTERNOS,
                                          VENTAS_FACTURAS_ITEMSRow.IMPORTE_IMPUESTO_ICLYGN, VENTAS_FACTURAS_ITEMSRow.IMPORTE_IMPUESTO_TH, VENTAS_FACTURAS_ITEMSRow.IMPORTE_TOTAL,
                                          VENTAS_FACTURAS_ITEMSRow.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, VENTAS_FACTURAS_ITEMSRow.CANTIDAD_REMITIDO, VENTAS_FACTURAS_ITEMSRow.CANTIDAD_ANULADO, VENTAS_FACTURAS_ITEMSRow.CODIGO_ACTIVIDAD,
                                          VENTAS_FACTURAS_ITEMSRow.PRECIO_COMPRA,
                                          fp, VENTAS_FACTURAS_ITEMSRow.BULTO, VENTAS_FACTURAS_ITEMSRow.NUMERO_LOTE, VENTAS_FACTURAS_ITEMSRow.TIPO_ITEM_STOCK)
        Next

        ' A treasury entry is written only when importe_contado is non-zero. The amount passed to
        ' it is importe_pagado as received, not multiplied by signo, and numero_cliente goes
        ' through in its original Object form.
        If importe_contado <> Decimal.Zero Then
            INSERT = oASIENTOS_TESORERIA.INSERT(trs, TiposMovimientosTesoreriaENUM.Ventas, P_NUMERO_LOCAL, registro, tipo_comprobante, fecha, oTIPOS_COMPROBANTE.SELECT_DESCRIPCION_CORTA(tipo_comprobante), letra, Numero1, numero2, numero_cliente, Integer.MinValue,
                tipo_documento, numero_documento, nombre, descripcion, importe_pagado, tipo_moneda, cotizacion_moneda, numero_caja, numero_cierre_caja, dsASIENTOS_TESORERIA, RetencionSufridaIVA, Nothing, Nothing, Nothing, Nothing)
        End If

        ' Only cuenta corriente sales call APLICAR_IMPUTACION_FACTURA_NC. It runs after the header
        ' and items are in place under registro, so it must stay after those inserts.
        If condicion_venta = TiposCondicionVentaENUM.CuentaCorriente Then
            APLICAR_IMPUTACION_FACTURA_NC(trs, P_NUMERO_LOCAL, registro)
        End If

        ' These rows are read untyped by column name (tipo, numero1, numero2, CUIT, FECHA). A
        ' missing column throws, and CUIT is passed as text through ToString.
        For Each VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow As Data.DataRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS
            oVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.INSERT(trs, P_NUMERO_LOCAL, registro, VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow.Item("tipo"),
                                                           VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow.Item("numero1"), VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow.Item("numero2"),
                                                           VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow.Item("CUIT").ToString(), VENTAS_FACTURAS_COMPROBANTES_ASOCIADOSRow.Item("FECHA"))
        Next

        ' Tax rows are negated with -1 rather than multiplied by signo, so they change only when
        ' signo is below zero. They change in the caller's dataset just as the items did.
        If signo < 0 Then
            For Each VENTAS_FACTURAS_IMPUESTOSRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOS
                VENTAS_FACTURAS_IMPUESTOSRow.BASE_IMPONIBLE *= -1
                VENTAS_FACTURAS_IMPUESTOSRow.IMPORTE *= -1
            Next
        End If
        ' Receives the whole dataset rather than single rows, after the sign step above.
        oVENTAS_FACTURAS_IMPUESTOS.INSERT(trs, P_NUMERO_LOCAL, registro, dsVENTAS_FACTURAS)

        ' The error table is optional; Nothing skips this step, and an empty table writes nothing.
        If dtVENTAS_FACTURAS_ERRORES IsNot Nothing Then
            For i As Integer = 0 To dtVENTAS_FACTURAS_ERRORES.Rows.Count - 1
                ' Each error row must have tipo, codigo and descripcion columns; tipo and
                ' descripcion are passed as text.
                oVENTAS_FACTURAS_ERRORES.INSERT(trs, P_NUMERO_LOCAL, registro, dtVENTAS_FACTURAS_ERRORES.Rows(i).Item("tipo").ToString(),
                                    dtVENTAS_FACTURAS_ERRORES.Rows(i).Item("codigo"), dtVENTAS_FACTURAS_ERRORES.Rows(i).Item("descripcion").ToString())
            Next
        End If

        ' Remito quantities are negated before the remito inserts below read them. With signo -1,
        ' a CANTIDAD of 5 is written as -5.
        If signo < 0 Then
            For Each VENTAS_FACTURAS_REMITOSRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOS
                VENTAS_FACTURAS_REMITOSRow.CANTIDAD *= -1
            Next
        End If

        ' Remito links are written through both trs and a second transaction on the central
        ' database, so this block opens its own connection only when there is at least one remito
        ' row.
        If dsVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOS.Count > 0 Then
            ' The connection string comes from oDBCentral, so this connection is separate from
            ' trs.Connection.
            Dim centro As New SqlClient.SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
            Dim cctrs As SqlClient.SqlTransaction = Nothing
            Try
            centro.Open()
            ' cctrs is committed inside this method, apart from trs, which stays open for the
            ' caller.
            cctrs = centro.BeginTransaction
            For Each VENTAS_FACTURAS_REMITOSRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOS
                ' Each remito row is passed both transactions together with its RENGLON, source
                ' remito key and the quantity signed above.
                oVENTAS_FACTURAS_REMITOS.INSERT(trs, cctrs, P_NUMERO_LOCAL, registro, VENTAS_FACTURAS_REMITOSRow.RENGLON,
                               VENTAS_FACTURAS_REMITOSRow.NUMERO_LOCAL_REMITO, VENTAS_FACTURAS_REMITOSRow.REGISTRO_REMITO, VENTAS_FACTURAS_REMITOSRow.RENGLON_REMITO, VENTAS_FACTURAS_REMITOSRow.CANTIDAD)
            Next
            ' Commit runs only after every remito row is written. An exception skips it, and
            ' disposing an uncommitted SqlTransaction rolls it back.
            cctrs.Commit()
            Finally
                ' Finally releases the transaction and closes the central connection on both the
                ' success and the exception paths.
                If cctrs IsNot Nothing Then cctrs.Dispose()
                centro.Close()
            End Try
            centro = Nothing
        End If

        ' Pedido quantities are negated before their inserts, in the same way as the remitos.
        If signo < 0 Then
            For Each VENTAS_FACTURAS_PEDIDOSRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOS
                VENTAS_FACTURAS_PEDIDOSRow.CANTIDAD *= -1
            Next
        End If

        ' Each pedido link is written under the header key with its RENGLON, source pedido key and
        ' signed CANTIDAD.
        For Each VENTAS_FACTURAS_PEDIDOSRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOS
            oVENTAS_FACTURAS_PEDIDOS.INSERT(trs, P_NUMERO_LOCAL, registro, VENTAS_FACTURAS_PEDIDOSRow.RENGLON,
                                            VENTAS_FACTURAS_PEDIDOSRow.NUMERO_LOCAL_PEDIDO, VENTAS_FACTURAS_PEDIDOSRow.REGISTRO_PEDIDO, VENTAS_FACTURAS_PEDIDOSRow.RENGLON_PEDIDO,
                                            VENTAS_FACTURAS_PEDIDOSRow.CANTIDAD)
        Next

        ' Stock entries are created only when the caller chose Factura as the delivery-control
        ' type, and only after items, remitos and pedidos are in place.
        If tipo_control_entrega = TiposControlEntregaFacturaVentaENUM.Factura Then
            INSERT_ASIENTOS_STOCK(trs, P_NUMERO_LOCAL, registro)
        End If

        ' These rows are written with CANTIDAD as the caller gave it; this method applies no sign
        ' step to them.
        For Each VENTAS_FACTURAS_FACTURASRow As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURASRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURAS
            oVENTAS_FACTURAS_FACTURAS.INSERT(trs, P_NUMERO_LOCAL, registro, VENTAS_FACTURAS_FACTURASRow.RENGLON,
                                             VENTAS_FACTURAS_FACTURASRow.NUMERO_LOCAL_FACTURA, VENTAS_FACTURAS_FACTURASRow.REGISTRO_FACTURA, VENTAS_FACTURAS_FACTURASRow.RENGLON_FACTURA,
                                             VENTAS_FACTURAS_FACTURASRow.CANTIDAD)
        Next

        ' Returns the record number in use, either computed above or passed by the caller,
        ' converted to Integer.
        Return registro
    End Function

End Class
