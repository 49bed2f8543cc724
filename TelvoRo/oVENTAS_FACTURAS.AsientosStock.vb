' Keeps the stock movement entry of a sales invoice in step with the invoice, and offers
' single-value lookups on invoices and their items. UPDATE_CANTIDAD_ANULADO and
' UPDATE_TIPO_CONTROL_ENTREGA follow the same order inside the caller's transaction: delete any
' stock entry already linked to the invoice, write the change, stamp the modification, then
' rebuild the entry through INSERT_ASIENTOS_STOCK. INSERT_ASIENTOS_STOCK reads the invoice header
' and items on that transaction and turns them into stock lines, expanding bundles into their
' components. The SELECT_ functions each open their own connection, outside any transaction. Every
' query is scoped to REGISTRO_CUIT except the two existence checks by local and by establishment
' number.
Imports TelvoRo.DataSetVENTAS_FACTURAS

Partial Public Class oVENTAS_FACTURAS

    ''' <summary>
    ''' Returns the CANTIDAD_REMITIDO of one invoice item, identified by local, invoice register and
    ''' line. When no item matches, ExecuteScalar yields Nothing, which converts to 0 here, so a
    ''' missing line reads the same as nothing delivered.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_CANTIDAD_REMITIDO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16) As Decimal

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT CANTIDAD_REMITIDO FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)
                _sqlCOmmand.Parameters.AddWithValue("@RENGLON", renglon)
                Dim _value As Decimal = _sqlCOmmand.ExecuteScalar
                Return _value
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same lookup as SELECT_ITEMS_CANTIDAD_REMITIDO but for CANTIDAD_ANULADO, and a missing line
    ''' likewise returns 0. INSERT_ASIENTOS_STOCK subtracts this column from CANTIDAD to get the
    ''' quantity each stock line moves.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_CANTIDAD_ANULADO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16) As Decimal

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT CANTIDAD_ANULADO FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)
                _sqlCOmmand.Parameters.AddWithValue("@RENGLON", renglon)
                Dim _value As Decimal = _sqlCOmmand.ExecuteScalar
                Return _value
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Sets the cancelled quantity of one invoice line and rebuilds the invoice's stock entry so it
    ''' reflects the new net quantity. Every write runs on trs, so the caller owns the transaction
    ''' and must commit or roll it back.
    ''' </summary>
    Public Shared Sub UPDATE_CANTIDAD_ANULADO(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16, ByVal cantidad_anulado As Decimal, ByVal observaciones As String)

        ' The existing entry is looked up by movement type and invoice register, and a result of 0
        ' is taken to mean there is none. It is removed before the line changes so the rebuild at
        ' the end replaces it rather than adding a second entry for the same invoice.
        Dim _registro As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.FacturaVenta, numero_local, registro)
        If _registro <> 0 Then
            oASIENTOS_STOCK.DELETE(trs, numero_local, _registro)
        End If

        Using _sqlCOmmand As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS_ITEMS SET CANTIDAD_ANULADO = @CANTIDAD_ANULADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
            _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)
            _sqlCOmmand.Parameters.AddWithValue("@RENGLON", renglon)
            _sqlCOmmand.Parameters.AddWithValue("@CANTIDAD_ANULADO", cantidad_anulado)
            _sqlCOmmand.ExecuteNonQuery()
        End Using
        ' Records the modification time and user on the invoice header within the same
        ' transaction.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
        ' Runs last so its item query, on the same transaction, sees the CANTIDAD_ANULADO just
        ' written; calling it before the UPDATE would rebuild the entry from the old quantity.
        INSERT_ASIENTOS_STOCK(trs, numero_local, registro)

    End Sub

    ''' <summary>
    ''' Builds a stock movement entry for one invoice from its header and items and stores it
    ''' through oASIENTOS_STOCK.INSERT. Nothing is written when the invoice has no warehouse, when
    ''' its delivery control type is not Factura, or when none of its items or bundle components is
    ''' stock-controlled in that warehouse. It does not remove an earlier entry, so callers delete
    ''' that first.
    ''' </summary>
    Public Shared Sub INSERT_ASIENTOS_STOCK(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

        Dim registro_anulado As Boolean
        Dim tipo_comprobante As Int16
        Dim fecha As Date
        Dim letra As String
        Dim numero1 As Integer
        Dim numero2 As Integer
        Dim numero_cliente As Integer
        Dim tipo_documento As Int16
        Dim numero_documento As String
        Dim nombre As String
        Dim descripcion As String
        Dim tipo_control_entrega As TiposControlEntregaFacturaVentaENUM
        Dim numero_vendedor As Integer
        Dim numero_caja As Int16
        Dim numero_cierre_caja As Integer
        Dim numero_almacen As Int16
        Dim f_alta As Date

        ' The header is read on the caller's transaction. The result of Read is not checked before
        ' fields are taken, so the invoice row is expected to exist.
        Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT * FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)
            Dim _sqlDataReader As SqlClient.SqlDataReader = _sqlCOmmand.ExecuteReader
            _sqlDataReader.Read()
            registro_anulado = _sqlDataReader("anulado")
            tipo_comprobante = _sqlDataReader("TIPO_COMPROBANTE")
            fecha = _sqlDataReader("fecha")
            letra = _sqlDataReader("letra").ToString
            numero1 = _sqlDataReader("NUMERO1")
            numero2 = _sqlDataReader("numero2")
            ' Nullable header numbers become the MinValue of their type. That sentinel is passed
            ' on to oASIENTOS_STOCK.INSERT, and for the warehouse it decides below whether any
            ' entry is built.
            If _sqlDataReader("NUMERO_CLIENTE") IsNot DBNull.Value Then
                numero_cliente = _sqlDataReader("NUMERO_CLIENTE")
            Else
                numero_cliente = Integer.MinValue
            End If
            tipo_documento = _sqlDataReader("tipo_documento")
            numero_documento = _sqlDataReader("numero_documento").ToString
            nombre = _sqlDataReader("nombre").ToString
            descripcion = _sqlDataReader("descripcion").ToString
            ' The stored byte is converted to the delivery control enum, and only the Factura
            ' value lets items reach the stock entry.
            tipo_control_entrega = CByte(_sqlDataReader("TIPO_CONTROL_ENTREGA"))
            If _sqlDataReader("NUMERO_VENDEDOR") IsNot DBNull.Value Then
                numero_vendedor = _sqlDataReader("NUMERO_VENDEDOR")
            Else
                numero_vendedor = Integer.MinValue
            End If
            If _sqlDataReader("NUMERO_CAJA") IsNot DBNull.Value Then
                numero_caja = _sqlDataReader("NUMERO_CAJA")
            Else
                numero_caja = Int16.MinValue
            End If
            If _sqlDataReader("NUMERO_CIERRE_CAJA") IsNot DBNull.Value Then
                numero_cierre_caja = _sqlDataReader("NUMERO_CIERRE_CAJA")
            Else
                numero_cierre_caja = Integer.MinValue
            End If
            If _sqlDataReader("NUMERO_ALMACEN") IsNot DBNull.Value Then
                numero_almacen = _sqlDataReader("NUMERO_ALMACEN")
            Else
                numero_almacen = Int16.MinValue
            End If
            ' F_ALTA, the invoice creation time, is the cutoff for deciding whether a warehouse
            ' already controlled an item's stock.
            f_alta = Convert.ToDateTime(_sqlDataReader("F_ALTA"))
            _sqlDataReader.Close()
        End Using

        ' Without a warehouse no stock line can be placed, so the whole entry is skipped.
        If numero_almacen <> Int16.MinValue Then

            Dim _signo As Integer = oTIPOS_COMPROBANTE.SELECT_SIGNO(tipo_comprobante)

            Dim _dataSetASIENTOS_STOCK_NUEVO As New DataSetASIENTOS_STOCK

            ' For any other delivery control type the data set stays empty and the Count check
            ' below skips the insert, so the invoice moves no stock.
            If tipo_control_entrega = TiposControlEntregaFacturaVentaENUM.Factura Then

                Dim _dataSetVentasFacturas As New DataSetVENTAS_FACTURAS
                ' The inner join keeps only items whose CODIGO exists in TABLA_ITEMS_VENTA for the
                ' same REGISTRO_CUIT, so invoice lines whose code is not in that table never
                ' produce stock lines.
                Dim _sqlStringCommand As String = "
            SELECT 
            VENTAS_FACTURAS_ITEMS.* 
            FROM 
            VENTAS_FACTURAS_ITEMS 
            INNER JOIN TABLA_ITEMS_VENTA ON 
            TABLA_ITEMS_VENTA.REGISTRO_CUIT = VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND 
            TABLA_ITEMS_VENTA.CODIGO = VENTAS_FACTURAS_ITEMS.CODIGO 
            WHERE 
            VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND 
            VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL = @NUMERO_LOCAL AND 
            VENTAS_FACTURAS_ITEMS.REGISTRO = @REGISTRO
            "
                Using _sqlDataAdapterVentasFacturasDetalle As New SqlClient.SqlDataAdapter(_sqlStringCommand, trs.Connection)
                    _sqlDataAdapterVentasFacturasDetalle.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    _sqlDataAdapterVentasFacturasDetalle.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                    _sqlDataAdapterVentasFacturasDetalle.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
                    ' The adapter's command was built from the connection alone, so it is enlisted
                    ' in trs explicitly. SqlClient rejects a command on a connection with a
                    ' pending local transaction unless the command carries that transaction.
                    _sqlDataAdapterVentasFacturasDetalle.SelectCommand.Transaction = trs
                    _sqlDataAdapterVentasFacturasDetalle.Fill(_dataSetVentasFacturas.VENTAS_FACTURAS_ITEMS)
                End Using

                For Each _renglon As VENTAS_FACTURAS_ITEMSRow In _dataSetVentasFacturas.VENTAS_FACTURAS_ITEMS

                    Dim _almacen_controla_stock As Boolean
                    ' An item counts as stock-controlled in this warehouse when at least one
                    ' TABLA_ITEMS_VENTA_ALMACENES row for its code and warehouse has FECHA_INICIO
                    ' on or before the invoice's F_ALTA. Control that started after the invoice
                    ' was created is ignored.
                    Using _sqlCommand As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                        _sqlCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                        _sqlCommand.Parameters.AddWithValue("@CODIGO", _renglon.CODIGO)
                        _sqlCommand.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                        _sqlCommand.Parameters.AddWithValue("@F_ALTA", f_alta)
                        Dim cnt As Integer = _sqlCommand.ExecuteScalar
                        If cnt > 0 Then
                            _almacen_controla_stock = True
                        Else
                            _almacen_controla_stock = False
                        End If
                    End Using

                    If _almacen_controla_stock = True Then

                        Dim _dataRowAsientosStockItemsNuevo As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = _dataSetASIENTOS_STOCK_NUEVO.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
                        _dataRowAsientosStockItemsNuevo.RENGLON = _dataSetASIENTOS_STOCK_NUEVO.ASIENTOS_STOCK_ITEMS.Count + 1
                        _dataRowAsientosStockItemsNuevo.CODIGO = _renglon.CODIGO
                        _dataRowAsientosStockItemsNuevo.DESCRIPCION = _renglon.DESCRIPCION
                        _dataRowAsientosStockItemsNuevo.UNIDAD_MEDIDA = _renglon.UNIDAD_MEDIDA
                        ' Net quantity is CANTIDAD minus CANTIDAD_ANULADO. A non-negative net
                        ' leaves the warehouse: 5 sold with 2 cancelled gives CANTIDAD_EGRESO 3. A
                        ' negative net comes back in: CANTIDAD 1 with 3 cancelled gives -2, stored
                        ' as CANTIDAD_INGRESO 2. A fully cancelled line still produces a line with
                        ' both quantities 0.
                        If _renglon.CANTIDAD - _renglon.CANTIDAD_ANULADO >= 0 Then
                            _dataRowAsientosStockItemsNuevo.CANTIDAD_INGRESO = 0
                            _dataRowAsientosStockItemsNuevo.CANTIDAD_EGRESO = _renglon.CANTIDAD - _renglon.CANTIDAD_ANULADO
                        Else
                            _dataRowAsientosStockItemsNuevo.CANTIDAD_INGRESO = -1 * (_renglon.CANTIDAD - _renglon.CANTIDAD_ANULADO)
                            _dataRowAsientosStockItemsNuevo.CANTIDAD_EGRESO = 0
                        End If
                        _dataRowAsientosStockItemsNuevo.NUMERO_ALMACEN = numero_almacen
                        _dataRowAsientosStockItemsNuevo.TIPO_ITEM_STOCK = _renglon.TIPO_ITEM_STOCK
                        _dataRowAsientosStockItemsNuevo.NUMERO_LOTE = _renglon.NUMERO_LOTE
                        ' The supplier is stored as the MinValue sentinel. Cost price and its date
                        ' are read from the item table when the entry is built, not copied from
                        ' the invoice line.
                        _dataRowAsientosStockItemsNuevo.NUMERO_PROVEEDOR = Integer.MinValue
                        _dataRowAsientosStockItemsNuevo.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(_renglon.CODIGO, Nothing)
                        _dataRowAsientosStockItemsNuevo.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(_renglon.CODIGO, Nothing)
                        _dataRowAsientosStockItemsNuevo.OBSERVACIONES = ""
                        _dataSetASIENTOS_STOCK_NUEVO.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(_dataRowAsientosStockItemsNuevo)

                    ElseIf _renglon.BULTO = True Then

                        ' Reached only when the item itself is not stock-controlled but is flagged
                        ' as a bundle. Each component listed in TABLA_ITEMS_VENTA_BULTOS is
                        ' checked on its own and, if controlled, gets its own line. A bundle whose
                        ' own code is stock-controlled takes the first branch as a single item,
                        ' and its components are not expanded.
                        Dim _codigo_item As String = ""
                        Dim _cantidad_item As Decimal = 0
                        Using _sqlCommand As New SqlClient.SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                            _sqlCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                            _sqlCommand.Parameters.AddWithValue("@CODIGO", _renglon.CODIGO)
                            Dim _sqlDataReader As SqlClient.SqlDataReader = _sqlCommand.ExecuteReader
                            While _sqlDataReader.Read
                                Dim _almacen_controla_stock_renglon As Boolean
                                Using _sqlCommand2 As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                                    _sqlCommand2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                                    _sqlCommand2.Parameters.AddWithValue("@CODIGO", _sqlDataReader("CODIGO_ELEMENTO"))
                                    _sqlCommand2.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                                    _sqlCommand2.Parameters.AddWithValue("@F_ALTA", f_alta)
                                    Dim cnt As Integer = _sqlCommand2.ExecuteScalar
                                    If cnt > 0 Then
                                        _almacen_controla_stock_renglon = True
                                    Else
                                        _almacen_controla_stock_renglon = False
                                    End If
                                End Using
                                If _almacen_controla_stock_renglon = True Then
                                    ' Component description and unit come from the item table by
                                    ' component code, since the invoice line holds the bundle's
                                    ' values.
                                    _codigo_item = _sqlDataReader("CODIGO_ELEMENTO").ToString
                                    _cantidad_item = _sqlDataReader("CANTIDAD")
                                    Dim _dataRowAsientosStockItemsNuevo As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = _dataSetASIENTOS_STOCK_NUEVO.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
                                    _dataRowAsientosStockItemsNuevo.RENGLON = _dataSetASIENTOS_STOCK_NUEVO.ASIENTOS_STOCK_ITEMS.Count + 1
                                    _dataRowAsientosStockItemsNuevo.CODIGO = _codigo_item
                                    _dataRowAsientosStockItemsNuevo.DESCRIPCION = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(_codigo_item, Nothing)
                                    _dataRowAsientosStockItemsNuevo.UNIDAD_MEDIDA = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(_codigo_item, Nothing)
                                    ' Component quantity is the bundle's net quantity times the
                                    ' component's CANTIDAD per bundle. A net of 3 bundles with 4
                                    ' units each gives CANTIDAD_EGRESO 12. A net of -2 with 4
                                    ' units each gives CANTIDAD_INGRESO 8.
                                    If _renglon.CANTIDAD - _renglon.CANTIDAD_ANULADO >= 0 Then
                                        _dataRowAsientosStockItemsNuevo.CANTIDAD_INGRESO = 0
                                        _dataRowAsientosStockItemsNuevo.CANTIDAD_EGRESO = (_renglon.CANTIDAD - _renglon.CANTIDAD_ANULADO) * _cantidad_item
                                    Else
                                        _dataRowAsientosStockItemsNuevo.CANTIDAD_INGRESO = -1 * ((_renglon.CANTIDAD - _renglon.CANTIDAD_ANULADO)) * _cantidad_item
                                        _dataRowAsientosStockItemsNuevo.CANTIDAD_EGRESO = 0
                                    End If
                                    _dataRowAsientosStockItemsNuevo.NUMERO_ALMACEN = numero_almacen
                                    ' Type and lot are left empty for components, because the only
                                    ' values available on the invoice line belong to the bundle.
                                    _dataRowAsientosStockItemsNuevo.TIPO_ITEM_STOCK = ""
                                    _dataRowAsientosStockItemsNuevo.NUMERO_LOTE = ""
                                    _dataRowAsientosStockItemsNuevo.NUMERO_PROVEEDOR = Integer.MinValue
                                    _dataRowAsientosStockItemsNuevo.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(_codigo_item, Nothing)
                                    _dataRowAsientosStockItemsNuevo.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(_codigo_item, Nothing)
                                    _dataRowAsientosStockItemsNuevo.OBSERVACIONES = ""
                                    _dataSetASIENTOS_STOCK_NUEVO.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(_dataRowAsientosStockItemsNuevo)
                                End If
                            End While
                            _sqlDataReader.Close()
                        End Using

                    End If

                Next

            End If

            ' Only an entry with at least one line is stored.
            If _dataSetASIENTOS_STOCK_NUEVO.ASIENTOS_STOCK_ITEMS.Count > 0 Then

                ' The invoice register is passed as the entry's reference, together with the short
                ' description of the voucher type and a copy of the header data.
                ' UPDATE_CANTIDAD_ANULADO and UPDATE_TIPO_CONTROL_ENTREGA later find this entry
                ' through SELECT_REGISTRO by the same movement type and register.
                Dim _registro_asiento As Integer = oASIENTOS_STOCK.INSERT(trs, TiposMovimientosStockENUM.FacturaVenta, registro, fecha, oTIPOS_COMPROBANTE.SELECT_DESCRIPCION_CORTA(tipo_comprobante), letra, numero1, numero2, numero_cliente, Integer.MinValue, tipo_documento, numero_documento, nombre, numero_vendedor, descripcion, numero_caja, numero_cierre_caja, _dataSetASIENTOS_STOCK_NUEVO)
                ' An annulled invoice still gets its entry, which is then marked annulled in the
                ' same transaction rather than left out.
                If registro_anulado = True Then
                    oASIENTOS_STOCK.UPDATE_ANULAR(trs, numero_local, _registro_asiento)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Changes the delivery control type and rebuilds the stock entry within trs, in the same
    ''' delete, write, stamp and rebuild order as UPDATE_CANTIDAD_ANULADO.
    ''' </summary>
    Public Shared Sub UPDATE_TIPO_CONTROL_ENTREGA(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal tipo_control_entrega As TiposControlEntregaFacturaVentaENUM)

        Dim REGISTRO_ASIENTO As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.FacturaVenta, numero_local, registro)
        If REGISTRO_ASIENTO <> 0 Then
            oASIENTOS_STOCK.DELETE(trs, numero_local, REGISTRO_ASIENTO)
        End If

        ' The filter is on REGISTRO_PRIMER_EJEMPLAR, so every row whose first-copy register equals
        ' registro is updated. The stock entry, by contrast, is deleted and rebuilt only for the
        ' invoice whose REGISTRO equals registro.
        Using _sqlCOmmand As New SqlClient.SqlCommand("UPDATE VENTAS_FACTURAS SET TIPO_CONTROL_ENTREGA = @TIPO_CONTROL_ENTREGA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
            _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            _sqlCOmmand.Parameters.AddWithValue("@TIPO_CONTROL_ENTREGA", tipo_control_entrega)
            _sqlCOmmand.ExecuteNonQuery()
        End Using
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)

        ' Only Factura gets a rebuilt entry. Switching to any other type leaves the invoice with
        ' no stock entry, because the old one was deleted above.
        If tipo_control_entrega = TiposControlEntregaFacturaVentaENUM.Factura Then
            INSERT_ASIENTOS_STOCK(trs, numero_local, registro)
        End If

    End Sub

    ''' <summary>
    ''' Reports whether any invoice of the current REGISTRO_CUIT that is not marked BORRADO names
    ''' this seller; invoices with BORRADO set do not count.
    ''' </summary>
    Public Shared Function SELECT_EXISTE_VENDEDOR(ByVal numero_vendedor As Int16) As Boolean

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_VENDEDOR = @NUMERO_VENDEDOR", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
                Dim cnt As Long = _sqlCOmmand.ExecuteScalar
                If cnt > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the cash-closing number of one invoice. ISNULL turns a NULL column into 0, and a
    ''' missing invoice also gives 0 because Nothing converts to 0. Here 0 therefore means either
    ''' not closed or not found, unlike SELECT_NUMERO_CAJA, which uses Int16.MinValue.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CIERRE_CAJA(ByVal numero_local As Byte, ByVal registro As Integer) As Integer

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT ISNULL(NUMERO_CIERRE_CAJA, 0) FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)
                Return _sqlCOmmand.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same existence test as SELECT_EXISTE_VENDEDOR, applied to a cash register number.
    ''' </summary>
    Public Shared Function SELECT_EXISTE_NUMERO_CAJA(ByVal numero_caja As Int16) As Boolean

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_CAJA = @NUMERO_CAJA", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
                Dim cnt As Long = _sqlCOmmand.ExecuteScalar
                If cnt > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Unlike the other lookups, this count has no REGISTRO_CUIT filter, so a local number used by
    ''' any invoice in the table that is not marked BORRADO makes it true.
    ''' </summary>
    Public Shared Function SELECT_EXISTE_NUMERO_LOCAL(ByVal numero_local As Int16) As Boolean

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND NUMERO_LOCAL = @NUMERO_LOCAL", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                Dim cnt As Long = _sqlCOmmand.ExecuteScalar
                If cnt > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Also has no REGISTRO_CUIT filter, and the parameter named numero_local is matched against
    ''' NUMERO_ESTABLECIMIENTO.
    ''' </summary>
    Public Shared Function SELECT_EXISTE_NUMERO_ESTABLECIMIENTO(ByVal numero_local As Int16) As Boolean

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_local)
                Dim cnt As Long = _sqlCOmmand.ExecuteScalar
                If cnt > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the invoice's cash register number, or Int16.MinValue both when the invoice is
    ''' missing and when the column is NULL, so callers cannot tell those two cases apart.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CAJA(ByVal numero_local As Byte, ByVal registro As Integer) As Int16

        Dim _value As Int16
        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT NUMERO_CAJA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)
                Dim _sqlDataReader As SqlClient.SqlDataReader = _sqlCOmmand.ExecuteReader
                If _sqlDataReader.Read Then
                    If _sqlDataReader(0) IsNot DBNull.Value Then
                        _value = _sqlDataReader(0)
                    Else
                        _value = Int16.MinValue
                    End If
                Else
                    _value = Int16.MinValue
                End If
                _sqlDataReader.Close()
            End Using
            Return _value
        End Using

    End Function

    ''' <summary>
    ''' Same pattern as SELECT_NUMERO_CAJA for the warehouse. Int16.MinValue here matches the
    ''' sentinel INSERT_ASIENTOS_STOCK uses to skip building a stock entry.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_ALMACEN(ByVal numero_local As Byte, ByVal registro As Integer) As Int16

        Dim _value As Int16
        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT NUMERO_ALMACEN FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)
                Dim _sqlDataReader As SqlClient.SqlDataReader = _sqlCOmmand.ExecuteReader
                If _sqlDataReader.Read Then
                    If _sqlDataReader(0) IsNot DBNull.Value Then
                        _value = _sqlDataReader(0)
                    Else
                        _value = Int16.MinValue
                    End If
                Else
                    _value = Int16.MinValue
                End If
                _sqlDataReader.Close()
            End Using
            Return _value
        End Using

    End Function

    ''' <summary>
    ''' Returns the establishment number of one invoice. A missing invoice gives 0, because Nothing
    ''' from ExecuteScalar converts to 0.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_ESTABLECIMIENTO(ByVal numero_local As Byte, ByVal registro As Integer) As Int16

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT 
                                      NUMERO_ESTABLECIMIENTO 
                                      FROM VENTAS_FACTURAS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                      REGISTRO = @REGISTRO", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)
                Return _sqlCOmmand.ExecuteScalar

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same lookup for the business unit number, returned as a Byte; a missing invoice gives 0.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_UNIDAD_NEGOCIO(ByVal numero_local As Byte, ByVal registro As Integer) As Byte

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT 
                                      NUMERO_UNIDAD_NEGOCIO
                                      FROM VENTAS_FACTURAS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                      REGISTRO = @REGISTRO", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)

                Return _sqlCOmmand.ExecuteScalar

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the invoice's status code, with two distinct empty results. A NULL column gives
    ''' Int16.MinValue. A missing invoice makes ExecuteScalar return Nothing, which is not DBNull,
    ''' so it passes the test and converts to 0.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_ESTADO(ByVal numero_local As Byte, ByVal registro As Integer) As Int16

        Using _sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _sqlConnection.Open()
            Using _sqlCOmmand As New SqlClient.SqlCommand("SELECT 
                                      CODIGO_ESTADO
                                      FROM VENTAS_FACTURAS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                      NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                      REGISTRO = @REGISTRO", _sqlConnection)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                _sqlCOmmand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                _sqlCOmmand.Parameters.AddWithValue("@REGISTRO", registro)

                Dim _value As Object = _sqlCOmmand.ExecuteScalar
                If _value IsNot DBNull.Value Then
                    Return _value
                Else
                    Return Int16.MinValue
                End If

            End Using
        End Using

    End Function


End Class
