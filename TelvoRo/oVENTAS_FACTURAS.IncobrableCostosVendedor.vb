' Reads and writes single columns of VENTAS_FACTURAS rows, each query scoped by REGISTRO_CUIT plus
' a local number and a record number, and posts or removes a monthly cost-of-goods-sold entry
' built from invoice items. Every update runs on the caller's SqlTransaction and then calls
' UPDATE_F_MODI with Date.Now and USUARIO, so the modification stamp commits or rolls back
' together with the change. Every SELECT_ function opens its own connection and takes no part in
' that transaction. Most updates match REGISTRO_PRIMER_EJEMPLAR and so reach every row whose first
' copy is the given record, while the reads and three of the updates match REGISTRO alone.
' Integer.MinValue and Short.MinValue stand in for NULL in several reads and writes, and changes
' to the internal type or the warehouse also drop or rebuild the invoice's stock entry.
Imports System.Data.SqlClient

Partial Public Class oVENTAS_FACTURAS


#Region "INCOBRABLE (BIT)"
    ''' <summary>
    ''' Actualiza la propiedad y actualiza los datos de modificación del registro.
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="numero_local"></param>
    ''' <param name="registro"></param>
    ''' <param name="incobrable"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_INCBOBRABLE(trs As SqlTransaction, numero_local As Byte, registro As Integer, incobrable As Boolean)
        ' Matches on REGISTRO_PRIMER_EJEMPLAR rather than REGISTRO, so every row whose first copy
        ' is the given record gets the same flag; if no row matches, nothing changes and no error
        ' is raised.
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET INCOBRABLE = @INCOBRABLE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)

            cmd.Parameters.AddWithValue("@INCOBRABLE", incobrable)

            cmd.ExecuteNonQuery()
        End Using

        ' Stamps the modification time and user for the given record on the same transaction, so a
        ' rollback also undoes the stamp.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
    ''' <summary>
    ''' Selecciona la propiedad a partir de los datos del registro.
    ''' </summary>
    ''' <param name="numero_local"></param>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_INCOBRABLE(numero_local As Byte, registro As Integer) As Boolean
        ' A new connection is opened here, so this read is outside any transaction the caller may
        ' hold.
        Using cnn2 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn2.Open()
            Using cmd As New SqlCommand("SELECT INCOBRABLE FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlDataReader = cmd.ExecuteReader()
                ' The result of Read is not checked: when no row matches, Item(0) throws
                ' InvalidOperationException, and a NULL INCOBRABLE fails the conversion to
                ' Boolean.
                dr.Read()
                Dim incobrable As Boolean = dr.Item(0)
                dr.Close()
                Return incobrable
            End Using
        End Using
    End Function
#End Region

#Region "ASIENTOS_COSTOS"
    ''' <summary>
    ''' Posts one cost concept for a month. The cost is taken from every item on invoices that are
    ''' not deleted or voided, that have the given NUMERO1 and that are dated in anio/mes. It is
    ''' written as a concept and, when nonzero, also as a destination charged to the point of sale's
    ''' cost center.
    ''' </summary>
    Public Shared Sub INSERT_ASIENTOS_COSTOS(trs As SqlTransaction, numero1_comprobante As Short, anio As Short, mes As Short, registro_cuentas_costo As Integer)
        Dim registro_asiento_costo As Integer

        Dim dt As New DataTable
        ' SUM with no GROUP BY always returns exactly one row, and ISNULL turns a month with no
        ' items into 0 rather than NULL; for example, items 3 x 10.00 and 2 x 4.50 give 39.00.
        Dim sel As String = "SELECT " &
                            "ISNULL(SUM(VENTAS_FACTURAS_ITEMS.PRECIO_COMPRA * VENTAS_FACTURAS_ITEMS.CANTIDAD), 0) AS IMPORTE_COSTO " &
                            "FROM " &
                            "VENTAS_FACTURAS_ITEMS INNER JOIN VENTAS_FACTURAS ON VENTAS_FACTURAS.REGISTRO_CUIT = VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND VENTAS_FACTURAS.NUMERO_LOCAL = VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL AND VENTAS_FACTURAS.REGISTRO = VENTAS_FACTURAS_ITEMS.REGISTRO " &
                            "WHERE " &
                            "VENTAS_FACTURAS.BORRADO = 0 AND " &
                            "VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND " &
                            "VENTAS_FACTURAS.ANULADO = 0 AND " &
                            "VENTAS_FACTURAS.NUMERO1 = @NUMERO1 AND " &
                            "YEAR(VENTAS_FACTURAS.FECHA) = @ANIO AND " &
                            "MONTH(VENTAS_FACTURAS.FECHA) = @MES"

        Dim importe_costo As Decimal

        ' The adapter opens its own connection from the connection string instead of using trs, so
        ' this total is read outside the caller's transaction.
        Using da As New SqlDataAdapter(sel, CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            da.SelectCommand.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@NUMERO1", numero1_comprobante)
            da.SelectCommand.Parameters.AddWithValue("@ANIO", anio)
            da.SelectCommand.Parameters.AddWithValue("@MES", mes)
            da.Fill(dt)
        End Using
        ' Rows(0) always exists because of the aggregate; the total goes through Redondeo with 2
        ' and is then passed as both amount arguments below.
        importe_costo = Redondeo(dt.Rows(0)("IMPORTE_COSTO"), 2)

        ' The body runs once, since the aggregate yields a single row, and it uses importe_costo
        ' rather than dr.
        For Each dr As DataRow In dt.Rows
            ' The concept is inserted even for a zero cost. It is dated DateSerial(anio, mes + 1,
            ' 0), day 0 of the following month, which is the last day of mes; mes = 12 rolls into
            ' month 13 and still lands on the last day of December of anio. Format pads the month
            ' to two digits, so mes 3 gives "VENTAS MES 03/" followed by the four-digit year.
            registro_asiento_costo = oASIENTOS_COSTOS_CONCEPTOS.INSERT(trs, TiposMovimientosAsientosCostosConceptosENUM.CostoMercaderiaVendida, DateSerial(anio, mes + 1, 0), "", numero1_comprobante, Integer.MinValue, "VENTAS MES " & Format(mes, "00") & "/" & Format(anio, "0000"), Integer.MinValue, "", registro_cuentas_costo, TiposConceptoCostoENUM.ItemVenta, "", "", "", importe_costo, importe_costo)
            ' A destination is written only for a nonzero cost. It uses the cost center that
            ' oTABLA_PUNTOS_VENTA returns for this comprobante number and the shared
            ' P_NUMERO_LOCAL rather than a local parameter.
            If importe_costo <> 0 Then
                oASIENTOS_COSTOS_DESTINOS.INSERT(trs, P_NUMERO_LOCAL, registro_asiento_costo, TiposMovimientosAsientosCostosDestinosENUM.CostoMercaderiaVendida, DateSerial(anio, mes + 1, 0), numero1_comprobante, Integer.MinValue, "VENTAS MES " & Format(mes, "00") & "/" & Format(anio, "0000"), oTABLA_PUNTOS_VENTA.SELECT_REGISTRO_CENTRO_COSTO(numero1_comprobante), importe_costo, importe_costo)
            End If
            ' Runs after the optional destination insert, whether or not that insert happened.
            oASIENTOS_COSTOS_CONCEPTOS.UPDATE_CANTIDAD_DESTINADOS(trs, P_NUMERO_LOCAL, registro_asiento_costo)
        Next
    End Sub
    ''' <summary>
    ''' Removes the concept that INSERT_ASIENTOS_COSTOS posted for the same comprobante number and
    ''' month. It finds that concept by movement type, NUMERO1_COMPROBANTE and an end-of-month
    ''' FECHA, which must be derived exactly as on insert or no row is found.
    ''' </summary>
    Public Shared Sub DELETE_ASIENTOS_COSTOS(trs As SqlTransaction, numero1_comprobante As Short, anio As Short, mes As Short)
        Dim registro_asiento_costo As Integer
        ' Unlike the read in the insert, this lookup runs on trs, so it sees concepts written
        ' earlier in the same transaction; if several rows match, ExecuteScalar returns only the
        ' first column of the first row.
        Using cmd As New SqlCommand("SELECT ISNULL(REGISTRO, 0) FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO1_COMPROBANTE = @NUMERO1_COMPROBANTE AND FECHA = @FECHA", trs.Connection, trs)
            cmd.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", TiposMovimientosAsientosCostosConceptosENUM.CostoMercaderiaVendida)
            cmd.Parameters.AddWithValue("@NUMERO1_COMPROBANTE", numero1_comprobante)
            cmd.Parameters.AddWithValue("@FECHA", DateSerial(anio, mes + 1, 0))
            ' When no row matches, ExecuteScalar returns Nothing, which VB converts to 0 for an
            ' Integer, the same value ISNULL gives for a NULL REGISTRO.
            registro_asiento_costo = cmd.ExecuteScalar
        End Using

        ' 0 means there is nothing to delete, so the delete is skipped and no error is raised.
        If registro_asiento_costo <> 0 Then
            oASIENTOS_COSTOS_CONCEPTOS.DELETE(trs, P_NUMERO_LOCAL, registro_asiento_costo)
        End If
    End Sub
#End Region

#Region "NUMERO_VENDEDOR (INT, NULL)"
    ''' <summary>
    ''' Selecciona el dato de la propiedad a partir de la clave primaria.
    ''' </summary>
    ''' <param name="numero_local"></param>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_NUMERO_VENDEDOR(numero_local As Byte, registro As Integer) As Integer
        Using cnn2 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn2.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_VENDEDOR FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlDataReader = cmd.ExecuteReader()
                ' Read's result is not checked, so a missing row makes the Item access below
                ' throw.
                dr.Read()
                Dim numero_vendedor As Integer
                ' A NULL seller comes back as Integer.MinValue, the sentinel used here for a
                ' missing integer, rather than 0.
                If dr.Item("NUMERO_VENDEDOR") IsNot DBNull.Value Then
                    numero_vendedor = dr.Item("NUMERO_VENDEDOR")
                Else
                    numero_vendedor = Integer.MinValue
                End If
                dr.Close()
                Return numero_vendedor
            End Using
        End Using
    End Function
#End Region

#Region "TIPO_INTERNO (TINYINT)"
    ''' <summary>
    ''' Selecciona el dato de la propiedad a partir de la clave primaria.
    ''' </summary>
    ''' <param name="numero_local"></param>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_TIPO_INTERNO(numero_local As Byte, registro As Integer) As TiposInternoFacturaENUM
        Using cnn2 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn2.Open()
            Using cmd As New SqlCommand("SELECT TIPO_INTERNO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The Object from ExecuteScalar is converted implicitly to the enum; a NULL
                ' TIPO_INTERNO fails that conversion, while a missing row (Nothing) yields the
                ' enum's zero value.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Actualiza los datos de la propiedad y los datos de modificación del registro.
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="numero_local"></param>
    ''' <param name="registro"></param>
    ''' <param name="tipo_interno"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_TIPO_INTERNO(trs As SqlTransaction, numero_local As Byte, registro As Integer, tipo_interno As TiposInternoFacturaENUM)
        ' Like the other first-copy updates, this rewrites every row with REGISTRO_PRIMER_EJEMPLAR
        ' equal to registro.
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET TIPO_INTERNO = @TIPO_INTERNO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmd.Parameters.AddWithValue("@TIPO_INTERNO", tipo_interno)
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)

        ' For Ficticio, the FacturaVenta stock entry of this record is looked up and deleted if
        ' one exists, so a fictitious invoice keeps no stock entry; any other type goes through
        ' INSERT_ASIENTOS_STOCK.
        If tipo_interno = TiposInternoFacturaENUM.Ficticio Then
            ' SELECT_REGISTRO is called without the transaction, and 0 is the value treated as no
            ' entry.
            Dim registro_asiento_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.FacturaVenta, numero_local, registro)
            If registro_asiento_stock <> 0 Then
                oASIENTOS_STOCK.DELETE(trs, numero_local, registro_asiento_stock)
            End If
        Else
            ' No existing entry is deleted first in this branch, whereas UPDATE_NUMERO_ALMACEN
            ' deletes before it inserts.
            INSERT_ASIENTOS_STOCK(trs, numero_local, registro)
        End If
    End Sub
#End Region


#Region "NUMERO_ALMACEN"
    ''' <summary>
    ''' Changes the warehouse, then rebuilds the invoice's FacturaVenta stock entry by deleting any
    ''' existing one and inserting a new one. All of this runs on trs, so the column and the stock
    ''' entry change together or not at all.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_ALMACEN(trs As SqlTransaction, numero_local As Byte, registro As Integer, numero_almacen As Short)
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET NUMERO_ALMACEN = @NUMERO_ALMACEN WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            cmd.ExecuteNonQuery()
        End Using

        ' 0 from SELECT_REGISTRO means no entry exists, in which case only the insert runs.
        Dim registro_asiento_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.FacturaVenta, numero_local, registro)
        If registro_asiento_stock <> 0 Then
            oASIENTOS_STOCK.DELETE(trs, numero_local, registro_asiento_stock)
        End If
        INSERT_ASIENTOS_STOCK(trs, numero_local, registro)

        ' Here the modification stamp is written last, after the stock rebuild, while the other
        ' updates stamp straight after their UPDATE.
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
#End Region

#Region "NUMERO_ESTABLECIMIENTO"
    ''' <summary>
    ''' Writes NUMERO_ESTABLECIMIENTO on every row sharing the first-copy record and stamps the
    ''' modification; no stock or cost entry is touched.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_ESTABLECIMIENTO(trs As SqlTransaction, numero_local As Byte, registro As Integer, numero_establecimiento As Short)
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmd.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
#End Region

#Region "NUMERO_UNIDAD_NEGOCIO"
    ''' <summary>
    ''' Same first-copy pattern for the business unit; the Byte parameter limits the value to 0
    ''' through 255.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_UNIDAD_NEGOCIO(trs As SqlTransaction, numero_local As Byte, registro As Integer, numero_unidad_negocio As Byte)
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmd.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
#End Region


#Region "CODIGO_ESTADO (SMALLINT)"
    ''' <summary>
    ''' Actualiza el dato de la propiedad y los datos de modificación del registro.
    ''' </summary>
    ''' <param name="trs"></param>
    ''' <param name="numero_local"></param>
    ''' <param name="registro"></param>
    ''' <param name="codigo_estado"></param>
    ''' <remarks></remarks>
    Public Shared Sub UPDATE_CODIGO_ESTADO(trs As SqlTransaction, numero_local As Byte, registro As Integer, codigo_estado As Short)
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET CODIGO_ESTADO = @CODIGO_ESTADO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            ' Short.MinValue is the sentinel for no state, so NULL is stored instead of -32768.
            If codigo_estado <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_ESTADO", codigo_estado)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_ESTADO", DBNull.Value)
            End If
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
#End Region

#Region "TIPO_ESTADO_FACTURA_CREDITO (TINYINT)"
    ''' <summary>
    ''' Reads the credit-invoice state of one row by REGISTRO; the Object from ExecuteScalar is
    ''' converted implicitly to the enum, so a NULL column fails the conversion.
    ''' </summary>
    Public Shared Function SELECT_TIPO_ESTADO_FACTURA_CREDITO(ByVal numero_local As Byte, ByVal registro As Integer) As TiposEstadoFacturasCreditoENUM
        Using cnn2 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn2.Open()
            Using cmd As New SqlCommand("SELECT TIPO_ESTADO_FACTURA_CREDITO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Unlike most updates here, this matches REGISTRO, so only the given row changes and not the
    ''' other rows that share its first copy.
    ''' </summary>
    Public Shared Sub UPDATE_TIPO_ESTADO_FACTURA_CREDITO(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal tipo_estado_factura_credito As TiposEstadoFacturasCreditoENUM)
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET TIPO_ESTADO_FACTURA_CREDITO = @TIPO_ESTADO_FACTURA_CREDITO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@TIPO_ESTADO_FACTURA_CREDITO", tipo_estado_factura_credito)
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
#End Region


#Region "VENDEDOR_NUMERO_PROVEEDOR"
    ''' <summary>
    ''' Selecciona el dato de la propiedad a partir de la clave primaria.
    ''' </summary>
    ''' <param name="numero_local"></param>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_VENDEDOR_NUMERO_PROVEEDOR(numero_local As Byte, registro As Integer) As Integer
        Using cnn2 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn2.Open()
            ' NULL is mapped to -1 in SQL and then to Integer.MinValue below, so a stored -1 also
            ' comes back as Integer.MinValue; a missing row gives Nothing, which converts to 0.
            Using cmd As New SqlCommand("SELECT ISNULL(VENDEDOR_NUMERO_PROVEEDOR, -1) FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim numero_proveedor As Integer = cmd.ExecuteScalar
                If numero_proveedor <> -1 Then
                    Return numero_proveedor
                Else
                    Return Integer.MinValue
                End If
            End Using
        End Using
    End Function
#End Region

#Region "VENDEDOR_IMPORTE_TOTAL"
    ''' <summary>
    ''' Selecciona el dato de la propiedad a partir de la clave primaria.
    ''' </summary>
    ''' <param name="numero_local"></param>
    ''' <param name="registro"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SELECT_VENDEDOR_IMPORTE_TOTAL(numero_local As Byte, registro As Integer) As Decimal
        Using cnn2 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn2.Open()
            ' Only this read filters BORRADO = 0: a deleted or missing row yields Nothing, which
            ' converts to 0, the same value returned for a NULL total.
            Using cmd As New SqlCommand("SELECT ISNULL(VENDEDOR_IMPORTE_TOTAL, 0) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function
#End Region



    ''' <summary>
    ''' Counterpart of SELECT_VENDEDOR_NUMERO_PROVEEDOR: Integer.MinValue is written as NULL, which
    ''' that read returns as Integer.MinValue again, so the sentinel survives a write followed by a
    ''' read.
    ''' </summary>
    Public Shared Sub UPDATE_VENDEDOR_NUMERO_PROVEEDOR(trs As SqlTransaction, numero_local As Byte, registro As Integer, numero_proveedor As Integer)
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET VENDEDOR_NUMERO_PROVEEDOR = @VENDEDOR_NUMERO_PROVEEDOR WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@VENDEDOR_NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@VENDEDOR_NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
    ''' <summary>
    ''' The amount is written as given, with no sentinel, so this method never writes NULL;
    ''' SELECT_VENDEDOR_IMPORTE_TOTAL reads a NULL back as 0.
    ''' </summary>
    Public Shared Sub UPDATE_VENDEDOR_IMPORTE_TOTAL(trs As SqlTransaction, numero_local As Byte, registro As Integer, vendedor_importe_total As Decimal)
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET VENDEDOR_IMPORTE_TOTAL = @VENDEDOR_IMPORTE_TOTAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro)
            cmd.Parameters.AddWithValue("@VENDEDOR_IMPORTE_TOTAL", vendedor_importe_total)
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
    ''' <summary>
    ''' There is no ISNULL and no BORRADO filter here: a NULL VENDEDOR_IMPORTE_FACTURADO fails the
    ''' conversion from DBNull to Decimal, and a missing row converts to 0.
    ''' </summary>
    Public Shared Function SELECT_VENDEDOR_IMPORTE_FACTURADO(numero_local As Byte, registro As Integer) As Decimal
        Using cnn2 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn2.Open()
            Using cmd As New SqlCommand("SELECT VENDEDOR_IMPORTE_FACTURADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

#Region "TIPO_MONEDA (TINYINT)"
    ''' <summary>
    ''' Same reader pattern as SELECT_INCOBRABLE: Read is not checked, so a missing row throws at
    ''' Item(0), and the value is converted implicitly to TiposMonedaENUM.
    ''' </summary>
    Public Shared Function SELECT_TIPO_MONEDA(numero_local As Byte, registro As Integer) As TiposMonedaENUM
        Using cnn2 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn2.Open()
            Using cmd As New SqlCommand("SELECT TIPO_MONEDA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlDataReader = cmd.ExecuteReader()
                dr.Read()
                Dim tipo_moneda As TiposMonedaENUM = dr.Item(0)
                dr.Close()
                Return tipo_moneda
            End Using
        End Using
    End Function
#End Region

#Region "COTIZACION_MONEDA (DECIMAL)"
    ''' <summary>
    ''' ExecuteScalar's Object is converted to Decimal, so a missing row gives 0 and a NULL
    ''' COTIZACION_MONEDA fails the conversion.
    ''' </summary>
    Public Shared Function SELECT_COTIZACION_MONEDA(numero_local As Byte, registro As Integer) As Decimal
        Using cnn2 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn2.Open()
            Using cmd As New SqlCommand("SELECT COTIZACION_MONEDA FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cnn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function
#End Region


#Region "TIPO_FORMA_EMISION"
    ''' <summary>
    ''' Matches REGISTRO, not REGISTRO_PRIMER_EJEMPLAR, so only the given row takes the new emission
    ''' form; the stamp follows on the same transaction.
    ''' </summary>
    Public Shared Sub UPDATE_TIPO_FORMA_EMISION(trs As SqlTransaction, numero_local As Byte, registro As Integer, tipo_forma_emision As TiposFormaEmisionFacturaENUM)
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
            cmd.ExecuteNonQuery()
        End Using

        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
#End Region

#Region "TIPO_COMPROBANTE"
    ''' <summary>
    ''' Same single-row pattern as UPDATE_TIPO_FORMA_EMISION: only the row with this REGISTRO
    ''' changes, and UPDATE_F_MODI stamps it afterwards on trs.
    ''' </summary>
    Public Shared Sub UPDATE_TIPO_COMPROBANTE(trs As SqlTransaction, numero_local As Byte, registro As Integer, tipo_comprobante As TiposComprobanteENUM)
        Using cmd As New SqlCommand("UPDATE VENTAS_FACTURAS SET TIPO_COMPROBANTE = @TIPO_COMPROBANTE WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cmd.ExecuteNonQuery()
        End Using
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)
    End Sub
#End Region

End Class
