Imports System.Data.SqlClient

Partial Public Class oVENTAS_FACTURAS

    ''' <summary>
    ''' Copies the queued invoice identified by numero_local_cola and registro_cola, with its child
    ''' rows and treasury details, into the final tables through INSERT. Every read runs on the
    ''' caller's transaction. The return value is the record number INSERT assigns.
    ''' </summary>
    Public Shared Function INSERT_FROM_COLA_VENTAS_FACTURAS(
            ByVal trs As SqlTransaction,
            ByVal numero_local_cola As Byte,
            ByVal registro_cola As Integer,
            ByVal numero_cae As String,
            ByVal fecha_vencimiento_cae As Object,
            ByVal ProductVersion As String) As Integer

        ' Declared outside the Using blocks so the record number assigned by INSERT survives them
        ' and can be returned at the end. It is only read after INSERT has run, because any
        ' exception before that leaves the method without reaching the Return.
        Dim registro As Integer

        ' Set once by the lookup below and reused as the REGISTRO filter for all four treasury
        ' queue tables. The invoice header and its child tables are filtered by registro_cola
        ' instead.
        Dim registro_cola_asiento_tesoreria As Integer

        ' The treasury rows are keyed by their own queue record, looked up here for sales, not by
        ' registro_cola. All four treasury reads below depend on this value.
        registro_cola_asiento_tesoreria = oCOLA_ASIENTOS_TESORERIA.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosTesoreriaENUM.Ventas, numero_local_cola, registro_cola)

        ' Typed dataset that gathers the ITEMS, COMPROBANTES_ASOCIADOS, REMITOS, PEDIDOS,
        ' FACTURAS, IMPUESTOS and ERRORES tables read from the queue. INSERT receives it as a
        ' whole.
        Dim DtsVENTAS_FACTURAS As New DataSetVENTAS_FACTURAS
        ' Holds the four treasury detail tables. They are filled before the queue header reader
        ' opens and are handed to INSERT alongside the invoice dataset.
        Dim DtsASIENTOS_TESORERIA As New DataSetASIENTOS_TESORERIA
        ' Only its importe member is set in this method. Any other members keep whatever the
        ' constructor gives them when INSERT receives the value.
        Dim retencion_sufrida_iva As mTiposGeneral.TRetencionSufridaIVA

        ' The IVA retention starts at zero and is handed to INSERT with the other data.
        retencion_sufrida_iva = New mTiposGeneral.TRetencionSufridaIVA
        retencion_sufrida_iva.importe = 0

        ' The four treasury reads run before the header reader is opened, so they never overlap
        ' it. Because each uses SELECT *, Fill matches the queue columns to the typed table's
        ' columns by name.
        Using DtaASIENTOS_TESORERIA_IMPUTACIONES As New SqlDataAdapter("SELECT * FROM COLA_ASIENTOS_TESORERIA_IMPUTACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            ' A command on a connection with a pending transaction must be enlisted in it, or
            ' ADO.NET throws InvalidOperationException. The same holds for every adapter below.
            DtaASIENTOS_TESORERIA_IMPUTACIONES.SelectCommand.Transaction = trs
            ' REGISTRO_CUIT is not an argument but a member of the class, so every queue read in
            ' this method is also filtered by it.
            DtaASIENTOS_TESORERIA_IMPUTACIONES.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            DtaASIENTOS_TESORERIA_IMPUTACIONES.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
            DtaASIENTOS_TESORERIA_IMPUTACIONES.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola_asiento_tesoreria)
            ' If the queue holds no rows for this treasury entry, Fill adds nothing and the table
            ' reaches INSERT empty. Every other Fill in this method behaves the same way.
            DtaASIENTOS_TESORERIA_IMPUTACIONES.Fill(DtsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES)
        End Using

        ' Uses the same three keys as the read above but targets
        ' COLA_ASIENTOS_TESORERIA_TARJETAS_DEBITO for the same treasury queue entry.
        Using DtaASIENTOS_TESORERIA_TARJETAS_DEBITO As New SqlDataAdapter("SELECT * FROM COLA_ASIENTOS_TESORERIA_TARJETAS_DEBITO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            DtaASIENTOS_TESORERIA_TARJETAS_DEBITO.SelectCommand.Transaction = trs
            DtaASIENTOS_TESORERIA_TARJETAS_DEBITO.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            DtaASIENTOS_TESORERIA_TARJETAS_DEBITO.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
            DtaASIENTOS_TESORERIA_TARJETAS_DEBITO.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola_asiento_tesoreria)
            ' Rows land in the dataset table with the same name minus the COLA_ prefix. That is
            ' how each queue table maps to its final counterpart throughout this method.
            DtaASIENTOS_TESORERIA_TARJETAS_DEBITO.Fill(DtsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TARJETAS_DEBITO)
        End Using

        ' The order of the four treasury reads does not matter, because each fills its own table
        ' and none depends on another.
        Using DtaASIENTOS_TESORERIA_CHEQUES_TERCEROS As New SqlDataAdapter("SELECT * FROM COLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            DtaASIENTOS_TESORERIA_CHEQUES_TERCEROS.SelectCommand.Transaction = trs
            DtaASIENTOS_TESORERIA_CHEQUES_TERCEROS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            DtaASIENTOS_TESORERIA_CHEQUES_TERCEROS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
            DtaASIENTOS_TESORERIA_CHEQUES_TERCEROS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola_asiento_tesoreria)
            DtaASIENTOS_TESORERIA_CHEQUES_TERCEROS.Fill(DtsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS)
        End Using

        Using DtaASIENTOS_TESORERIA_VALES_COMPRA As New SqlDataAdapter("SELECT * FROM COLA_ASIENTOS_TESORERIA_VALES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            DtaASIENTOS_TESORERIA_VALES_COMPRA.SelectCommand.Transaction = trs
            DtaASIENTOS_TESORERIA_VALES_COMPRA.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            DtaASIENTOS_TESORERIA_VALES_COMPRA.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
            DtaASIENTOS_TESORERIA_VALES_COMPRA.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola_asiento_tesoreria)
            ' After this read DtsASIENTOS_TESORERIA is complete and is not touched again before
            ' INSERT.
            DtaASIENTOS_TESORERIA_VALES_COMPRA.Fill(DtsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRA)
        End Using

        ' Declared outside the Using so the Finally block can close it once INSERT has consumed
        ' the row.
        Dim DtrCOLA_VENTAS_FACTURAS As SqlDataReader
        ' These dates keep Date.MinValue when the queue column is null. UPDATE in this class
        ' writes that same value as NULL.
        Dim fecha_desde As Date
        Dim fecha_hasta As Date
        Dim fecha_vence As Date
        ' For the client and seller, Int32.MinValue marks a missing value. UPDATE in this class
        ' turns that marker into NULL for both.
        Dim numero_cliente As Integer
        Dim numero_vendedor As Integer
        ' Remains 0 when there is no linked invoice. It only has meaning together with
        ' registro_factura.
        Dim numero_local_factura As Byte
        Dim registro_factura As Integer
        Dim registro_presupuesto As Integer
        ' Not read from the queue. It is derived through oTABLA_CAJAS from numero_caja once the
        ' till number is known.
        Dim numero_cierre_caja As Integer


        ' Short fields use Int16.MinValue for null, except numero_establecimiento, which falls
        ' back to 0.
        Dim numero_caja As Short
        Dim numero_almacen As Short
        Dim codigo_provincia As Short
        ' Byte cannot hold a negative marker, so 0 is the no-value case. UPDATE in this class also
        ' writes a Byte 0 business unit as NULL.
        Dim numero_unidad_negocio As Byte
        Dim numero_establecimiento As Short

        Dim tipo_moneda As mTiposGeneral.TiposMonedaENUM
        Dim cotizacion_moneda As Decimal
        Dim tipo_cobranza_factura_credito As mTiposGeneral.TiposCobranzaFacturaCreditoENUM

        ' Unlike the adapters, the SqlCommand constructor takes trs directly, which enlists the
        ' command without a separate Transaction assignment.
        Using DtaCOLA_VENTAS_FACTURAS As New SqlCommand("SELECT * FROM COLA_VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            DtaCOLA_VENTAS_FACTURAS.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            DtaCOLA_VENTAS_FACTURAS.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
            ' The header and every invoice child table below use registro_cola itself, not the
            ' treasury queue record used above.
            DtaCOLA_VENTAS_FACTURAS.Parameters.AddWithValue("@REGISTRO", registro_cola)
            ' This reader stays open while the adapters below fill and while INSERT runs on the
            ' same connection. That only works if the connection allows multiple active result
            ' sets.
            DtrCOLA_VENTAS_FACTURAS = DtaCOLA_VENTAS_FACTURAS.ExecuteReader
            ' The Try starts only after ExecuteReader succeeds, so the Finally never runs against
            ' an unassigned reader. If ExecuteReader throws, the Using still disposes the command.
            Try
            ' The result of Read is not checked. If no queue row matches, the first field access
            ' below throws.
            DtrCOLA_VENTAS_FACTURAS.Read()

            ' The two constant zero columns fill the delivered and voided quantities. Copied items
            ' therefore start with nothing delivered and nothing voided.
            Using DtaVENTAS_FACTURAS_ITEMS As New SqlDataAdapter("SELECT *, 0 AS CANTIDAD_REMITIDO, 0 AS CANTIDAD_ANULADO FROM COLA_VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
                DtaVENTAS_FACTURAS_ITEMS.SelectCommand.Transaction = trs
                DtaVENTAS_FACTURAS_ITEMS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                DtaVENTAS_FACTURAS_ITEMS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
                DtaVENTAS_FACTURAS_ITEMS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
                ' Fill matches the two aliased constant columns to the typed table by name,
                ' exactly like the real queue columns.
                DtaVENTAS_FACTURAS_ITEMS.Fill(DtsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS)
            End Using

            Using DtaVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS As New SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
                DtaVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.SelectCommand.Transaction = trs
                DtaVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                DtaVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
                DtaVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
                ' Associated voucher rows are copied exactly as read. Nothing in this method
                ' changes them before INSERT.
                DtaVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.Fill(DtsVENTAS_FACTURAS.VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS)
            End Using

            Using DtaVENTAS_FACTURAS_REMITOS As New SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
                DtaVENTAS_FACTURAS_REMITOS.SelectCommand.Transaction = trs
                DtaVENTAS_FACTURAS_REMITOS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                DtaVENTAS_FACTURAS_REMITOS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
                DtaVENTAS_FACTURAS_REMITOS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
                ' Like every invoice child table, this read uses registro_cola. An invoice with no
                ' REMITOS rows passes an empty table.
                DtaVENTAS_FACTURAS_REMITOS.Fill(DtsVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOS)
            End Using

            Using DtaVENTAS_FACTURAS_PEDIDOS As New SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
                DtaVENTAS_FACTURAS_PEDIDOS.SelectCommand.Transaction = trs
                DtaVENTAS_FACTURAS_PEDIDOS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                DtaVENTAS_FACTURAS_PEDIDOS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
                DtaVENTAS_FACTURAS_PEDIDOS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
                ' PEDIDOS rows are copied as read and reach INSERT only through
                ' DtsVENTAS_FACTURAS.
                DtaVENTAS_FACTURAS_PEDIDOS.Fill(DtsVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOS)
            End Using

            Using DtaVENTAS_FACTURAS_FACTURAS As New SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
                DtaVENTAS_FACTURAS_FACTURAS.SelectCommand.Transaction = trs
                DtaVENTAS_FACTURAS_FACTURAS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                DtaVENTAS_FACTURAS_FACTURAS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
                DtaVENTAS_FACTURAS_FACTURAS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
                ' UPDATE in this class deletes and reinserts this same table from the dataset, so
                ' its row shape must match what INSERT and UPDATE both read.
                DtaVENTAS_FACTURAS_FACTURAS.Fill(DtsVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURAS)
            End Using

            Using DtaCOLA_VENTAS_FACTURAS_IMPUESTOS As New SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
                DtaCOLA_VENTAS_FACTURAS_IMPUESTOS.SelectCommand.Transaction = trs
                DtaCOLA_VENTAS_FACTURAS_IMPUESTOS.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                DtaCOLA_VENTAS_FACTURAS_IMPUESTOS.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
                DtaCOLA_VENTAS_FACTURAS_IMPUESTOS.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
                ' The null fixup below runs right after this Fill and before the Using ends. Every
                ' IMPUESTOS row is therefore normalized before INSERT sees the dataset.
                DtaCOLA_VENTAS_FACTURAS_IMPUESTOS.Fill(DtsVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOS)
                ' Null IVA percentages become Single.MinValue, the same "no value" marker used for
                ' the other fields. Later code can then read the typed property, which throws
                ' StrongTypingException on a null.
                For Each FilaRetencionSufridaIVA As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOSRow In DtsVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOS
                    ' Only null percentages are replaced. A stored value, including 0, is kept.
                    ' The loop covers every tax row, whatever its kind, even though the loop
                    ' variable names a retention.
                    If FilaRetencionSufridaIVA.IsPORCENTAJE_IVANull Then FilaRetencionSufridaIVA.PORCENTAJE_IVA = Single.MinValue
                Next
            End Using

            Using DtaVENTAS_FACTURAS_ERRORES As New SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_ERRORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
                DtaVENTAS_FACTURAS_ERRORES.SelectCommand.Transaction = trs
                DtaVENTAS_FACTURAS_ERRORES.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                DtaVENTAS_FACTURAS_ERRORES.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local_cola)
                DtaVENTAS_FACTURAS_ERRORES.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
                ' The error rows reach INSERT twice: inside DtsVENTAS_FACTURAS, and as the
                ' separate VENTAS_FACTURAS_ERRORES argument, which is the same table object.
                DtaVENTAS_FACTURAS_ERRORES.Fill(DtsVENTAS_FACTURAS.VENTAS_FACTURAS_ERRORES)
            End Using

            ' A null date becomes Nothing, which for Date is Date.MinValue.
            If Not IsDBNull(DtrCOLA_VENTAS_FACTURAS("fecha_desde")) Then fecha_desde = DtrCOLA_VENTAS_FACTURAS("fecha_desde") Else fecha_desde = Nothing
            If Not IsDBNull(DtrCOLA_VENTAS_FACTURAS("fecha_hasta")) Then fecha_hasta = DtrCOLA_VENTAS_FACTURAS("fecha_hasta") Else fecha_hasta = Nothing
            If Not IsDBNull(DtrCOLA_VENTAS_FACTURAS("fecha_vence")) Then fecha_vence = DtrCOLA_VENTAS_FACTURAS("fecha_vence") Else fecha_vence = Nothing
            ' Missing numeric keys become the type's MinValue, which INSERT receives in place of a
            ' null.
            If Not IsDBNull(DtrCOLA_VENTAS_FACTURAS("NUMERO_CLIENTE")) Then numero_cliente = DtrCOLA_VENTAS_FACTURAS("NUMERO_CLIENTE") Else numero_cliente = Int32.MinValue
            ' Is DBNull.Value performs the same test that IsDBNull performs on the lines above.
            ' The two forms are interchangeable here.
            If Not DtrCOLA_VENTAS_FACTURAS("numero_vendedor") Is DBNull.Value Then numero_vendedor = DtrCOLA_VENTAS_FACTURAS("numero_vendedor") Else numero_vendedor = Int32.MinValue
            ' NUMERO_LOCAL_FACTURA is only read when REGISTRO_FACTURA is present. The two together
            ' point to the linked invoice; without it they become 0 and Int32.MinValue.
            If Not DtrCOLA_VENTAS_FACTURAS("REGISTRO_FACTURA") Is DBNull.Value Then
                ' CType throws if NUMERO_LOCAL_FACTURA is null while REGISTRO_FACTURA is not. It
                ' throws OverflowException for values above 255.
                numero_local_factura = CType(DtrCOLA_VENTAS_FACTURAS("NUMERO_LOCAL_FACTURA"), Byte)
                ' Assigned from an Object by implicit conversion. A value outside the Integer
                ' range throws rather than being truncated.
                registro_factura = DtrCOLA_VENTAS_FACTURAS("REGISTRO_FACTURA")
            Else
                ' The pair 0 and Int32.MinValue means no linked invoice. UPDATE in this class
                ' checks only the register half against Integer.MinValue to decide whether both
                ' link columns become NULL.
                numero_local_factura = 0
                registro_factura = Int32.MinValue
            End If
            ' REGISTRO_PRESUPUESTO follows the same Int32.MinValue rule, which UPDATE also writes
            ' as NULL.
            If Not DtrCOLA_VENTAS_FACTURAS("REGISTRO_PRESUPUESTO") Is DBNull.Value Then registro_presupuesto = DtrCOLA_VENTAS_FACTURAS("REGISTRO_PRESUPUESTO") Else registro_presupuesto = Int32.MinValue
            If Not DtrCOLA_VENTAS_FACTURAS("numero_caja") Is DBNull.Value Then numero_caja = DtrCOLA_VENTAS_FACTURAS("numero_caja") Else numero_caja = Int16.MinValue
            ' This must follow the till assignment. A null till reaches this lookup as
            ' Int16.MinValue.
            numero_cierre_caja = oTABLA_CAJAS.SELECT_NUMERO_CIERRE(numero_caja)
            ' Warehouse and province both use the Int16.MinValue marker, which UPDATE in this
            ' class writes as NULL.
            If Not DtrCOLA_VENTAS_FACTURAS("NUMERO_ALMACEN") Is DBNull.Value Then numero_almacen = DtrCOLA_VENTAS_FACTURAS("NUMERO_ALMACEN") Else numero_almacen = Int16.MinValue
            If Not DtrCOLA_VENTAS_FACTURAS("CODIGO_PROVINCIA") Is DBNull.Value Then codigo_provincia = DtrCOLA_VENTAS_FACTURAS("CODIGO_PROVINCIA") Else codigo_provincia = Int16.MinValue
            ' Byte has no negative marker, so a missing business unit is stored as 0.
            If Not DtrCOLA_VENTAS_FACTURAS("NUMERO_UNIDAD_NEGOCIO") Is DBNull.Value Then numero_unidad_negocio = DtrCOLA_VENTAS_FACTURAS("NUMERO_UNIDAD_NEGOCIO") Else numero_unidad_negocio = 0
            ' CShort keeps the establishment within the range of the Short variable.
            If Not DtrCOLA_VENTAS_FACTURAS("NUMERO_ESTABLECIMIENTO") Is DBNull.Value Then numero_establecimiento = CShort(DtrCOLA_VENTAS_FACTURAS("NUMERO_ESTABLECIMIENTO")) Else numero_establecimiento = 0
            ' The currency type and rate have no null check. These queue columns must hold a value
            ' or the conversion fails.
            tipo_moneda = DtrCOLA_VENTAS_FACTURAS("TIPO_MONEDA")
            cotizacion_moneda = DtrCOLA_VENTAS_FACTURAS("COTIZACION_MONEDA")
            If Not DtrCOLA_VENTAS_FACTURAS("TIPO_COBRANZA_FACTURA_CREDITO") Is DBNull.Value Then
                ' The stored number is converted to the enum without a range check, so any integer
                ' value read from the queue is accepted.
                tipo_cobranza_factura_credito = DtrCOLA_VENTAS_FACTURAS("TIPO_COBRANZA_FACTURA_CREDITO")
            Else
                ' A null collection type maps to Nulo rather than a MinValue marker.
                tipo_cobranza_factura_credito = TiposCobranzaFacturaCreditoENUM.Nulo
            End If

            ' The CAE number and its expiry come from the caller, not from the queue row.
            ' Everything else is taken from the queue row or the values prepared above.
            registro = INSERT(
             trs,
             DtrCOLA_VENTAS_FACTURAS("TIPO_REGIMEN_FACTURACION"),
             DtrCOLA_VENTAS_FACTURAS("TIPO_FORMA_EMISION"),
             DtrCOLA_VENTAS_FACTURAS("FECHA"),
             DtrCOLA_VENTAS_FACTURAS("TIPO_COMPROBANTE"),
             DtrCOLA_VENTAS_FACTURAS("LETRA").ToString,
             DtrCOLA_VENTAS_FACTURAS("NUMERO1"),
             DtrCOLA_VENTAS_FACTURAS("NUMERO2"),
             DtrCOLA_VENTAS_FACTURAS("NUMERO2"),
             numero_cliente,
             DirectCast(DtrCOLA_VENTAS_FACTURAS("condicion_iva"), mTiposGeneral.TiposCondicionIVAClientesENUM),
             DtrCOLA_VENTAS_FACTURAS("tipo_documento"),
             DtrCOLA_VENTAS_FACTURAS("NUMERO_DOCUMENTO").ToString,
             DtrCOLA_VENTAS_FACTURAS("NOMBRE").ToString,
             DtrCOLA_VENTAS_FACTURAS("CALLE").ToString,
             DtrCOLA_VENTAS_FACTURAS("NUMERO_CASA").ToString,
             DtrCOLA_VENTAS_FACTURAS("PISO").ToString,
             DtrCOLA_VENTAS_FACTURAS("DPTO").ToString,
             DtrCOLA_VENTAS_FACTURAS("LOCALIDAD").ToString,
             DtrCOLA_VENTAS_FACTURAS("CP").ToString,
             codigo_provincia,
             DtrCOLA_VENTAS_FACTURAS("MAIL").ToString,
             DtrCOLA_VENTAS_FACTURAS("CONDICION_VENTA"),
             DtrCOLA_VENTAS_FACTURAS("TIPO_CONCEPTO_FE"),
             fecha_desde,
             fecha_hasta,
             fecha_vence,
             DtrCOLA_VENTAS_FACTURAS("PORCENTAJE_DESCUENTO"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_DESCUENTO"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_GRAVADO"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_EXENTO"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_NO_GRAVADO"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_IVA"),
             DtrCOLA_VENTAS_FACTURAS("importe_impuestos_internos"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_IMPUESTO_ICLYGN"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_IMPUESTO_TH"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_PERCEPCION_IVA"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_PERCEPCION_IIBB"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_PERCEPCION_MUNICIPAL"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_TASA_FORESTAL"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_OTROS_TRIBUTOS"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_TOTAL"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_CONTADO"),
             DtrCOLA_VENTAS_FACTURAS("REDONDEO_CONTABLE"),
             DtrCOLA_VENTAS_FACTURAS("REDONDEO_FISCAL"),
             DtrCOLA_VENTAS_FACTURAS("DESCRIPCION").ToString,
             numero_vendedor,
             DtrCOLA_VENTAS_FACTURAS("TIPO_CONTROL_ENTREGA"),
             numero_almacen,
             numero_cae,
             fecha_vencimiento_cae,
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_PAGADO"),
             DtrCOLA_VENTAS_FACTURAS("IMPORTE_OTROS_CREDITOS"),
             numero_caja,
             numero_cierre_caja,
             numero_local_factura,
             registro_factura,
             registro_presupuesto,
             DtrCOLA_VENTAS_FACTURAS("HOJA"),
             DtrCOLA_VENTAS_FACTURAS("HOJAS"),
             Int32.MinValue,
             numero_unidad_negocio,
             numero_establecimiento,
             tipo_moneda,
             cotizacion_moneda,
             tipo_cobranza_factura_credito,
             DtrCOLA_VENTAS_FACTURAS("ANULADO"),
             DtsVENTAS_FACTURAS,
             DtsVENTAS_FACTURAS.VENTAS_FACTURAS_ERRORES,
             DtsASIENTOS_TESORERIA,
             retencion_sufrida_iva,
             Nothing,
             ProductVersion)

            ' The reader is closed before the Using disposes its command, once INSERT no longer
            ' needs the row.
            Finally
            ' Closing in Finally releases the reader whether INSERT succeeds or throws, and it
            ' happens before the Using disposes the command. Commit or rollback of trs is left to
            ' the caller.
            DtrCOLA_VENTAS_FACTURAS.Close()
            End Try
        End Using

        ' This is the record number INSERT assigned to the final invoice. It is a separate value
        ' from registro_cola, which identifies the queue row.
        Return registro

    End Function

End Class
