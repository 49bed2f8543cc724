' Converts a saved draft sales invoice into a real invoice, and offers single-field updates on
' existing invoices. The conversion reads the draft header, items, taxes and linked orders from
' the BORRADOR_ tables on one connection into locals and a typed DataSet. It then opens a second
' connection with a transaction, hands everything to INSERT, and commits. Every update method
' other than UPDATE_F_MODI runs inside the caller's transaction, changes columns of
' VENTAS_FACTURAS, then calls UPDATE_F_MODI to stamp the modification date and user. All queries
' are scoped by mDB.REGISTRO_CUIT.
Imports TelvoRo.mTiposGeneral

Partial Public Class oVENTAS_FACTURAS

#Region "Insert"

    ''' <summary>
    ''' Builds an invoice from draft registro_borrador and returns whatever INSERT returns. numero1
    ''' and numero2 become the invoice numbers, and tipo_actividad selects each item's activity code
    ''' from the item catalog. The reads finish and their connection closes before the insert
    ''' connection opens, so only the insert runs under the transaction.
    ''' </summary>
    Public Shared Function INSERT_FROM_BORRADOR_VENTAS_FACTURAS(registro_borrador As Integer, numero1 As Integer, numero2 As Integer, tipo_actividad As TiposActividadENUM) As Integer
        ' Receives INSERT's return value. It is only set after the transaction is committed.
        Dim REGISTRO As Integer

        Dim TIPO_REGIMEN_FACTURACION As TiposRegimenFacturacionENUM
        Dim TIPO_FORMA_EMISION As TiposFormaEmisionFacturaENUM

        Dim FECHA As Date
        Dim TIPO_COMPROBANTE As Short
        Dim NUMERO_CLIENTE As Integer
        Dim CONDICION_IVA As TiposCondicionIVAClientesENUM
        Dim TIPO_DOCUMENTO As Short
        Dim NUMERO_DOCUMENTO As String
        Dim NOMBRE As String
        Dim CALLE As String
        Dim NUMERO_CASA As String
        Dim PISO As String
        Dim DPTO As String
        Dim LOCALIDAD As String
        Dim CP As String
        Dim CODIGO_PROVINCIA As Short
        Dim MAIL_CLIENTE As String
        Dim CONDICION_VENTA As TiposCondicionVentaENUM
        Dim TIPO_CONCEPTO As TiposConceptoFacturaVentaENUM
        Dim FECHA_DESDE As Date
        Dim FECHA_HASTA As Date
        Dim FECHA_VENCE As Date
        Dim PORCENTAJE_DESCUENTO As Decimal
        Dim IMPORTE_DESCUENTO As Decimal
        Dim IMPORTE_GRAVADO As Decimal
        Dim IMPORTE_EXENTO As Decimal
        Dim IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO As Decimal
        Dim IMPORTE_IVA As Decimal
        Dim IMPORTE_NO_GRAVADO As Decimal
        Dim IMPORTE_IMPUESTOS_INTERNOS As Decimal
        Dim IMPORTE_IMPUESTO_ICLYGN As Decimal
        Dim IMPORTE_IMPUESTO_TH As Decimal
        Dim IMPORTE_PERCEPCION_IVA As Decimal
        Dim IMPORTE_PERCEPCION_IIBB As Decimal
        Dim IMPORTE_PERCEPCION_MUNICIPAL As Decimal
        Dim IMPORTE_TASA_FORESTAL As Decimal
        Dim IMPORTE_OTROS_TRIBUTOS As Decimal
        Dim IMPORTE_TOTAL As Decimal
        Dim IMPORTE_CONTADO As Decimal
        Dim REDONDEO_CONTABLE As Decimal
        Dim DESCRIPCION As String
        Dim NUMERO_VENDEDOR As Integer
        Dim TIPO_CONTROL_ENTREGA As TiposControlEntregaFacturaVentaENUM
        Dim NUMERO_ALMACEN As Short
        Dim REGISTRO_VINCULADO As Integer
        Dim NUMERO_UNIDAD_NEGOCIO As Byte
        Dim NUMERO_ESTABLECIMIENTO As Short

        ' Collects items, taxes and orders as child rows that INSERT receives in one piece. It
        ' must be filled before the insert step.
        Dim DATA_SET As New DataSetVENTAS_FACTURAS
        Dim NUMERO_CAJA As Short
        Dim TIPO_MONEDA As TiposMonedaENUM
        Dim COTIZACION_MONEDA As Decimal

        ' Stays Integer.MinValue when the draft has no cash box; otherwise it is looked up after
        ' the header read.
        Dim NUMERO_CIERRE_CAJA As Integer
        Dim COBRANZA_FACTURA_CREDITO As mTiposGeneral.TiposCobranzaFacturaCreditoENUM

        '-------------------------------------------------
        '-------------------------------------------------
        'Obtener los datos del borrador
        '-------------------------------------------------
        '-------------------------------------------------
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            ' This connection is used only for reading the draft and its child tables.
            cnn.Open()
            ' The draft must exist. Read's result is not checked, so when no row matches, the
            ' first column access below raises an exception.
            Using cmm_select As New SqlClient.SqlCommand("SELECT * FROM BORRADOR_VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
                cmm_select.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmm_select.Parameters.AddWithValue("@REGISTRO", registro_borrador)

                Dim dtr_select As SqlClient.SqlDataReader = cmm_select.ExecuteReader
                dtr_select.Read()

                '-------------------------------------------------
                'Regimen, fecha y tipo de forma de emision
                TIPO_REGIMEN_FACTURACION = dtr_select("TIPO_REGIMEN_FACTURACION")
                ' Enum-typed locals take the raw column values directly, so these columns must be
                ' non-null integers that the enums accept.
                TIPO_FORMA_EMISION = dtr_select("TIPO_FORMA_EMISION")
                FECHA = dtr_select("FECHA")

                '--------------------------------------------------------
                'Cliente
                TIPO_COMPROBANTE = Convert.ToInt16(dtr_select("tipo_comprobante"))
                ' Convert.ToInt32 also throws on DBNull, so the draft must always carry a client
                ' number.
                NUMERO_CLIENTE = Convert.ToInt32(dtr_select("NUMERO_CLIENTE")) 'Cliente
                NOMBRE = dtr_select("nombre").ToString
                TIPO_DOCUMENTO = Convert.ToInt16(dtr_select("tipo_documento"))
                NUMERO_DOCUMENTO = dtr_select("numero_documento").ToString
                CONDICION_IVA = dtr_select("condicion_iva")
                CALLE = dtr_select("calle").ToString
                NUMERO_CASA = dtr_select("numero_casa").ToString
                PISO = dtr_select("piso").ToString
                DPTO = dtr_select("dpto").ToString
                LOCALIDAD = dtr_select("localidad").ToString
                CP = dtr_select("cp").ToString
                ' A null province is stored as Short.MinValue, the same "no value" marker used
                ' below for the seller, warehouse, cash box and establishment.
                If dtr_select("codigo_provincia") IsNot DBNull.Value Then
                    CODIGO_PROVINCIA = dtr_select("codigo_provincia")
                Else
                    CODIGO_PROVINCIA = Short.MinValue
                End If
                ' The e-mail comes from the current client record, not from the draft. Later
                ' changes to the client's address are therefore picked up at conversion time.
                MAIL_CLIENTE = oTABLA_CLIENTES.SELECT_MAIL(NUMERO_CLIENTE)
                CONDICION_VENTA = dtr_select("condicion_venta")

                '---------------------------------------------------
                'Tipo de concepto y descripcion
                TIPO_CONCEPTO = dtr_select("tipo_concepto_fe")
                ' Null period dates become Nothing, which for Date is Date.MinValue. This is the
                ' same marker INSERT receives elsewhere for "no date".
                If dtr_select("fecha_desde") IsNot DBNull.Value Then
                    FECHA_DESDE = dtr_select("fecha_desde")
                Else
                    FECHA_DESDE = Nothing
                End If
                If dtr_select("fecha_hasta") IsNot DBNull.Value Then
                    FECHA_HASTA = dtr_select("fecha_hasta")
                Else
                    FECHA_HASTA = Nothing
                End If
                If dtr_select("fecha_vence") IsNot DBNull.Value Then
                    FECHA_VENCE = dtr_select("fecha_vence")
                Else
                    FECHA_VENCE = Nothing
                End If
                ' Amounts are read with no DBNull check. A null in any of these columns makes the
                ' implicit Decimal conversion throw.
                PORCENTAJE_DESCUENTO = dtr_select("porcentaje_descuento")
                IMPORTE_DESCUENTO = dtr_select("IMPORTE_DESCUENTO")
                IMPORTE_GRAVADO = dtr_select("IMPORTE_GRAVADO")
                IMPORTE_EXENTO = dtr_select("IMPORTE_EXENTO")
                IMPORTE_IVA = dtr_select("importe_iva")
                IMPORTE_NO_GRAVADO = dtr_select("IMPORTE_NO_GRAVADO")
                IMPORTE_IMPUESTOS_INTERNOS = dtr_select("importe_impuestos_internos")
                IMPORTE_IMPUESTO_ICLYGN = dtr_select("IMPORTE_IMPUESTO_ICLYGN")
                IMPORTE_IMPUESTO_TH = dtr_select("IMPORTE_IMPUESTO_TH")
                IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = dtr_select("importe_percepcion_iva_no_categorizado")
                IMPORTE_PERCEPCION_IVA = dtr_select("importe_percepcion_iva")
                IMPORTE_PERCEPCION_IIBB = dtr_select("importe_percepcion_iibb")
                IMPORTE_PERCEPCION_MUNICIPAL = dtr_select("IMPORTE_PERCEPCION_MUNICIPAL")
                IMPORTE_TASA_FORESTAL = dtr_select("IMPORTE_TASA_FORESTAL")
                IMPORTE_OTROS_TRIBUTOS = dtr_select("IMPORTE_OTROS_TRIBUTOS")
                IMPORTE_TOTAL = dtr_select("importe_total")
                IMPORTE_CONTADO = dtr_select("IMPORTE_CONTADO")
                REDONDEO_CONTABLE = dtr_select("REDONDEO_CONTABLE")
                DESCRIPCION = dtr_select("descripcion").ToString
                ' A draft without a seller passes Integer.MinValue, so code reading the invoice
                ' must treat that value as "no seller".
                If dtr_select("numero_vendedor") IsNot DBNull.Value Then
                    NUMERO_VENDEDOR = dtr_select("numero_vendedor")
                Else
                    NUMERO_VENDEDOR = Integer.MinValue
                End If
                ' Delivery control is required here. A null would fail the enum conversion.
                TIPO_CONTROL_ENTREGA = dtr_select("tipo_control_entrega")
                If dtr_select("NUMERO_ALMACEN") IsNot DBNull.Value Then
                    NUMERO_ALMACEN = dtr_select("NUMERO_ALMACEN")
                Else
                    NUMERO_ALMACEN = Short.MinValue
                End If
                ' The cash box marker tested after this block decides whether a closing number is
                ' looked up.
                If dtr_select("numero_caja") IsNot DBNull.Value Then
                    NUMERO_CAJA = dtr_select("numero_caja")
                Else
                    NUMERO_CAJA = Short.MinValue
                End If
                ' A converted draft is never linked to another invoice, so this is fixed rather
                ' than read.
                REGISTRO_VINCULADO = Integer.MinValue
                ' Byte has no negative range, so a missing business unit becomes 0 (Nothing)
                ' instead of a MinValue marker.
                If dtr_select("NUMERO_UNIDAD_NEGOCIO") IsNot DBNull.Value Then
                    NUMERO_UNIDAD_NEGOCIO = dtr_select("NUMERO_UNIDAD_NEGOCIO")
                Else
                    NUMERO_UNIDAD_NEGOCIO = Nothing
                End If
                If dtr_select("NUMERO_ESTABLECIMIENTO") IsNot DBNull.Value Then
                    NUMERO_ESTABLECIMIENTO = dtr_select("NUMERO_ESTABLECIMIENTO")
                Else
                    NUMERO_ESTABLECIMIENTO = Short.MinValue
                End If
                ' Currency and exchange rate are copied as stored in the draft; no rate is looked
                ' up.
                TIPO_MONEDA = dtr_select("TIPO_MONEDA")
                COTIZACION_MONEDA = dtr_select("COTIZACION_MONEDA")

                ' Credit-invoice collection starts as Nulo for every invoice created from a draft.
                COBRANZA_FACTURA_CREDITO = TiposCobranzaFacturaCreditoENUM.Nulo
                ' The header reader is closed before the next command runs on this connection,
                ' because a connection allows one open reader at a time.
                dtr_select.Close()
            End Using

            '-----------------------------------------------------------
            'Cierra de caja
            '-----------------------------------------------------------
            If NUMERO_CAJA <> Short.MinValue Then
                ' The closing number is the one the cash-box table reports at conversion time, not
                ' one saved with the draft. For example, draft box 3 gets box 3's current closing
                ' number.
                NUMERO_CIERRE_CAJA = oTABLA_CAJAS.SELECT_NUMERO_CIERRE(NUMERO_CAJA)
            Else
                NUMERO_CIERRE_CAJA = Integer.MinValue
            End If

            '-----------------------------------------------------------------------
            '-----------------------------------------------------------------------
            'Items
            '-----------------------------------------------------------------------
            '-----------------------------------------------------------------------
            Using cmm_select_items As New SqlClient.SqlCommand("SELECT * FROM BORRADOR_VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
                ' Items use the same two-part key as the header. A draft with no item rows yields
                ' an invoice DataSet with an empty item table.
                cmm_select_items.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmm_select_items.Parameters.AddWithValue("@REGISTRO", registro_borrador)

                Dim dtr_items As SqlClient.SqlDataReader = cmm_select_items.ExecuteReader
                ' Each draft row becomes one new VENTAS_FACTURAS_ITEMS row. RENGLON is copied, so
                ' the line order of the draft is kept.
                While dtr_items.Read

                    Dim FILA As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow = DATA_SET.VENTAS_FACTURAS_ITEMS.NewVENTAS_FACTURAS_ITEMSRow

                    FILA.RENGLON = dtr_items("RENGLON")
                    FILA.CODIGO = dtr_items("codigo").ToString
                    FILA.DESCRIPCION = dtr_items("descripcion").ToString
                    ' Quantity, price and discount percent go through Convert. The other numeric
                    ' columns are assigned directly, so they must already have the DataSet
                    ' column's type.
                    FILA.TIPO_UNIDAD_MEDIDA = Convert.ToInt16(dtr_items("tipo_unidad_medida"))
                    FILA.UNIDAD_MEDIDA = dtr_items("unidad_medida").ToString
                    FILA.CANTIDAD = Convert.ToDecimal(dtr_items("cantidad"))
                    FILA.PRECIO = Convert.ToDecimal(dtr_items("precio"))
                    FILA.PRECIO_NETO = dtr_items("precio_neto")
                    FILA.PRECIO_TABLA_ITEMS = dtr_items("PRECIO_TABLA_ITEMS")
                    FILA.PORCENTAJE_BONIFICACION = Convert.ToDecimal(dtr_items("porcentaje_bonificacion"))
                    FILA.TIPO_PORCENTAJE_IVA = dtr_items("TIPO_PORCENTAJE_IVA")
                    FILA.PORCENTAJE_IVA = dtr_items("porcentaje_iva")
                    FILA.PORCENTAJE_IMPUESTO_INTERNO = dtr_items("PORCENTAJE_IMPUESTO_INTERNO")
                    FILA.IMPUESTO_INTERNO_FIJO = dtr_items("IMPUESTO_INTERNO_FIJO")
                    FILA.IMPUESTO_ICLYGN = dtr_items("IMPUESTO_ICLYGN")
                    FILA.IMPUESTO_TH = dtr_items("IMPUESTO_TH")
                    FILA.IMPORTE_BONIFICACION = dtr_items("importe_bonificacion")
                    FILA.IMPORTE_DESCUENTO = dtr_items("IMPORTE_DESCUENTO")
                    FILA.IMPORTE_GRAVADO = dtr_items("IMPORTE_GRAVADO")
                    FILA.IMPORTE_EXENTO = dtr_items("IMPORTE_EXENTO")
                    FILA.IMPORTE_NO_GRAVADO = dtr_items("IMPORTE_NO_GRAVADO")
                    FILA.IMPORTE_IVA = dtr_items("importe_iva")
                    FILA.IMPORTE_IMPUESTOS_INTERNOS = dtr_items("IMPORTE_IMPUESTOS_INTERNOS")
                    FILA.IMPORTE_IMPUESTO_ICLYGN = dtr_items("IMPORTE_IMPUESTO_ICLYGN")
                    FILA.IMPORTE_IMPUESTO_TH = dtr_items("IMPORTE_IMPUESTO_TH")
                    FILA.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = dtr_items("IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO")
                    FILA.IMPORTE_TOTAL = dtr_items("importe_total")

                    ' A fresh invoice has nothing delivered or cancelled yet, so both counters
                    ' start at zero whatever the draft held.
                    FILA.CANTIDAD_REMITIDO = 0
                    FILA.CANTIDAD_ANULADO = 0

                    ' The activity code is resolved from the item catalog for this code and the
                    ' caller's tipo_actividad rather than taken from the draft.
                    FILA.CODIGO_ACTIVIDAD = oTABLA_ITEMS_VENTA.SELECT_CODIGO_ACTIVIDAD(dtr_items("CODIGO").ToString, tipo_actividad)

                    '--------------------------------------------------------------------------------
                    'Informacion comercial del precio y bultos
                    FILA.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(dtr_items("CODIGO").ToString, Nothing)
                    ' Purchase price, cost date and package are read from the catalog at
                    ' conversion time. An item whose cost changed since drafting gets the new
                    ' values.
                    Dim FECHA_PRECIO_COMPRA As Date = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(dtr_items("CODIGO").ToString, Nothing)
                    If FECHA_PRECIO_COMPRA <> Nothing Then
                        FILA.FECHA_PRECIO_COMPRA = FECHA_PRECIO_COMPRA
                    Else
                        FILA.FECHA_PRECIO_COMPRA = Nothing
                    End If
                    FILA.BULTO = oTABLA_ITEMS_VENTA.SELECT_BULTO(dtr_items("CODIGO").ToString)

                    ' Lot and stock type are copied as text. A null lot becomes an empty string
                    ' through ToString.
                    FILA.NUMERO_LOTE = dtr_items("NUMERO_LOTE").ToString

                    FILA.TIPO_ITEM_STOCK = dtr_items("TIPO_ITEM_STOCK").ToString

                    ' Adding the row to the table is what makes the item reach INSERT; a row
                    ' created but not added would be dropped.
                    DATA_SET.VENTAS_FACTURAS_ITEMS.AddVENTAS_FACTURAS_ITEMSRow(FILA)
                End While

                ' The item reader is closed before the adapters below reuse the connection.
                dtr_items.Close()
            End Using


            '---------------------------------------------------------------------------------
            'Impuestos
            '------------------------------
            Using dta As New SqlClient.SqlDataAdapter("SELECT * FROM BORRADOR_VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
                ' Tax rows are filled straight into the typed table, so draft column names must
                ' match VENTAS_FACTURAS_IMPUESTOS columns.
                dta.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                dta.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_borrador)

                dta.Fill(DATA_SET.VENTAS_FACTURAS_IMPUESTOS)

                '---------------------------------------------------------------
                'Evitar null
                For Each FILA As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOSRow In DATA_SET.VENTAS_FACTURAS_IMPUESTOS
                    ' Reading a null column through a typed property throws, so a missing IVA
                    ' percent is replaced with Single.MinValue before INSERT reads it.
                    If FILA.IsPORCENTAJE_IVANull Then
                        FILA.PORCENTAJE_IVA = Single.MinValue
                    End If
                Next
            End Using

            '------------------------------------------------------------------------
            'Pedidos
            '--------------------------------------
            Using da_pedidos As New SqlClient.SqlDataAdapter("SELECT * FROM BORRADOR_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
                ' Orders linked to the draft are loaded the same way. If there are none, the table
                ' stays empty.
                da_pedidos.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                da_pedidos.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_borrador)

                da_pedidos.Fill(DATA_SET.VENTAS_FACTURAS_PEDIDOS)
            End Using
        End Using

        '----------------------------------------------------------------------------------------
        'Insercion
        '----------------------------
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            ' A separate connection owns the transaction. If INSERT throws, Commit is never
            ' reached and disposing the connection rolls back the pending work.
            cnn.Open()
            ' INSERT receives this transaction and must run all of its statements through it for
            ' the invoice and its child rows to commit or fail together.
            Dim trs As SqlClient.SqlTransaction = cnn.BeginTransaction

            ' Arguments are positional, so their order must match INSERT's signature exactly. The
            ' letter is looked up from the voucher type, numero2 is passed twice in a row, and
            ' fixed values (0, empty string, Date.MinValue, Integer.MinValue, 1, False, Nothing)
            ' fill positions the draft does not supply. The application's product version is the
            ' last argument.
            REGISTRO = INSERT(trs, TIPO_REGIMEN_FACTURACION, TIPO_FORMA_EMISION, FECHA, TIPO_COMPROBANTE, oTIPOS_COMPROBANTE.SELECT_LETRA(TIPO_COMPROBANTE), numero1, numero2, numero2, NUMERO_CLIENTE, CONDICION_IVA, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NOMBRE, CALLE, NUMERO_CASA, PISO, DPTO, LOCALIDAD, CP, CODIGO_PROVINCIA, MAIL_CLIENTE, CONDICION_VENTA, TIPO_CONCEPTO, FECHA_DESDE, FECHA_HASTA, FECHA_VENCE, PORCENTAJE_DESCUENTO, IMPORTE_DESCUENTO, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, IMPORTE_PERCEPCION_IVA, IMPORTE_PERCEPCION_IIBB, IMPORTE_PERCEPCION_MUNICIPAL, IMPORTE_TASA_FORESTAL, IMPORTE_OTROS_TRIBUTOS, IMPORTE_TOTAL, IMPORTE_CONTADO, REDONDEO_CONTABLE, 0, DESCRIPCION, NUMERO_VENDEDOR, TIPO_CONTROL_ENTREGA, NUMERO_ALMACEN, "", Date.MinValue, 0, 0, NUMERO_CAJA, NUMERO_CIERRE_CAJA, 0, Integer.MinValue, REGISTRO_VINCULADO, 1, 1, Integer.MinValue, NUMERO_UNIDAD_NEGOCIO, NUMERO_ESTABLECIMIENTO, TIPO_MONEDA, COTIZACION_MONEDA, COBRANZA_FACTURA_CREDITO, False, DATA_SET, Nothing, Nothing, Nothing, Nothing, System.Windows.Forms.Application.ProductVersion)

            ' Only reached when INSERT returns normally; committing here makes REGISTRO refer to a
            ' stored invoice.
            trs.Commit()
        End Using

        ' Callers get INSERT's value back, and the draft rows are left as they were.
        Return REGISTRO
    End Function
#End Region

#Region "Updates"

    ''' <summary>
    ''' Stamps F_MODI and USUARIO on every row whose REGISTRO_PRIMER_EJEMPLAR equals registro for
    ''' this company and local. It runs on the caller's transaction through trs.Connection, so it
    ''' commits or rolls back with the change that triggered it.
    ''' </summary>
    Public Shared Sub UPDATE_F_MODI(trs As SqlClient.SqlTransaction, numero_local As Byte, registro As Integer, f_modi As Date, usuario As String)

        Using cmm_update As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)

            cmm_update.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmm_update.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmm_update.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmm_update.Parameters.AddWithValue("@F_MODI", f_modi)
            cmm_update.Parameters.AddWithValue("@USUARIO", usuario)

            cmm_update.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Records the e-mail date in FE_FECHA_MAIL, then stamps the current time and mDB.USUARIO
    ''' through UPDATE_F_MODI in the same transaction.
    ''' </summary>
    Public Shared Sub UPDATE_FECHA_MAIL(trs As SqlClient.SqlTransaction, numero_local As Byte, registro As Integer, fecha As Date)

        Using cmm_update As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET FE_FECHA_MAIL = @FE_FECHA_MAIL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)

            cmm_update.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmm_update.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmm_update.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmm_update.Parameters.AddWithValue("@FE_FECHA_MAIL", fecha)

            cmm_update.ExecuteNonQuery()
        End Using

        ' The stamp runs after the column change, so both share the caller's transaction and
        ' neither is kept without the other.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)
    End Sub

    ''' <summary>
    ''' Changes the invoice date on rows matched by REGISTRO_PRIMER_EJEMPLAR, then stamps the
    ''' modification the same way.
    ''' </summary>
    Public Shared Sub UPDATE_FECHA(trs As SqlClient.SqlTransaction, numero_local As Byte, registro As Integer, fecha As Date)

        Using cmm_update As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET FECHA = @FECHA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)

            cmm_update.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmm_update.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmm_update.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmm_update.Parameters.AddWithValue("@FECHA", fecha)
            cmm_update.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

            cmm_update.ExecuteNonQuery()
        End Using

        ' This is the same stamp step the other updates use, with Date.Now taken at the moment of
        ' the call.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)
    End Sub

    ''' <summary>
    ''' Sets the three numbering columns. This update matches on REGISTRO, while the stamp that
    ''' follows matches the same value against REGISTRO_PRIMER_EJEMPLAR.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO(trs As SqlClient.SqlTransaction, numero_local As Byte, registro As Integer, numero1 As Integer, numero2 As Integer, numero2_hasta As Integer)

        Using cmm_update As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2, NUMERO2_HASTA = @NUMERO2_HASTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)

            cmm_update.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmm_update.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmm_update.Parameters.AddWithValue("@REGISTRO", registro)
            cmm_update.Parameters.AddWithValue("@NUMERO1", numero1)
            cmm_update.Parameters.AddWithValue("@NUMERO2", numero2)
            cmm_update.Parameters.AddWithValue("@NUMERO2_HASTA", numero2_hasta)

            cmm_update.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)
    End Sub


    ''' <summary>
    ''' Replaces the client number and the printed name together, so the name shown on the invoice
    ''' follows the newly assigned client.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_CLIENTE(trs As SqlClient.SqlTransaction, numero_local As Byte, registro As Integer, numero_cliente As Integer, nombre As String)

        Using cmm_update As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET NUMERO_CLIENTE = @NUMERO_CLIENTE, NOMBRE = @NOMBRE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)

            cmm_update.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmm_update.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmm_update.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmm_update.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            cmm_update.Parameters.AddWithValue("@NOMBRE", nombre)

            cmm_update.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)
    End Sub

    ''' <summary>
    ''' Changes the seller on rows matched by REGISTRO_PRIMER_EJEMPLAR, then stamps the
    ''' modification.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_VENDEDOR(trs As SqlClient.SqlTransaction, numero_local As Byte, registro As Integer, numero_vendedor As Integer)

        Using cmm_update As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET NUMERO_VENDEDOR = @NUMERO_VENDEDOR WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)

            cmm_update.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmm_update.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmm_update.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmm_update.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)

            cmm_update.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)
    End Sub

    ''' <summary>
    ''' Moves the invoice to another cash box and carries the same box onto the invoice's treasury
    ''' entry, all inside the caller's transaction.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_CAJA(trs As SqlClient.SqlTransaction, numero_local As Byte, registro As Integer, numero_caja As Short)

        '-------------------------------------------------------------------------------
        'Caja
        Using cmm_update As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET NUMERO_CAJA = @NUMERO_CAJA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)

            cmm_update.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmm_update.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmm_update.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmm_update.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)

            cmm_update.ExecuteNonQuery()
        End Using

        ' The stamp runs before the treasury step, so it is in place even when no treasury entry
        ' exists.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)

        '---------------------------------------------------------------------------------
        'Actualizar tesoreria
        Using dtr_select As New SqlClient.SqlCommand("SELECT NUMERO_LOCAL, REGISTRO FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)

            ' The treasury entry is found by movement type Ventas plus this invoice's local and
            ' record number.
            dtr_select.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            dtr_select.Parameters.AddWithValue("@TIPO_MOVIMIENTO", mTiposGeneral.TiposMovimientosTesoreriaENUM.Ventas)
            dtr_select.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local)
            dtr_select.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)

            Dim dtr_tesoreria As SqlClient.SqlDataReader = dtr_select.ExecuteReader
            ' When no entry points at this invoice, only the invoice row changes. Only the first
            ' matching entry is updated.
            If dtr_tesoreria.Read Then
                Dim NUMERO_LOCAL_ASIENTO As Object = dtr_tesoreria("NUMERO_LOCAL")
                Dim REGISTRO_ASIENTO As Object = dtr_tesoreria("REGISTRO")
                ' The reader must be closed before the nested update runs on the same connection
                ' and transaction, because a connection allows one open reader at a time.
                dtr_tesoreria.Close()
                ' The key values are passed on as read, as Object, without conversion.
                oASIENTOS_TESORERIA.UPDATE_NUMERO_CAJA(trs, NUMERO_LOCAL_ASIENTO, REGISTRO_ASIENTO, numero_caja)
            End If
            ' This closes the reader on the path where no row was found. Closing an already closed
            ' reader does nothing.
            dtr_tesoreria.Close()
        End Using

    End Sub

#End Region

End Class
