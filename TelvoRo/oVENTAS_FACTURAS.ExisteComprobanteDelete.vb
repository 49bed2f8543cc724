' Reads and deletes sales invoices in VENTAS_FACTURAS, always limited to the company in
' mDB.REGISTRO_CUIT. The lookup functions each open a short-lived connection of their own, outside
' any transaction, and return a count-based Boolean or a single scalar. DELETE instead works on
' the caller's open transaction. It reads the invoice's state and its linked treasury and stock
' entries, then reverses credit-note imputations and removes those entries. Next it hands each
' link row to the classes that own them, and only then deletes the invoice and its child tables.
' The caller must commit or roll back that transaction.
Imports System.Data.SqlClient

Partial Public Class oVENTAS_FACTURAS

#Region "SELECT"

    ''' <summary>
    ''' Counts live (BORRADO = 0) invoices of one type, one point of sale and one calendar year of
    ''' FECHA whose NUMERO2..NUMERO2_HASTA range contains numero2, with both ends included. For a
    ''' row with NUMERO2 = 100 and NUMERO2_HASTA = 150, numero2 = 120 or 150 matches and 151 does
    ''' not.
    ''' </summary>
    Public Shared Function EXISTE_COMPROBANTE(tipo_comprobante As Int16, numero1 As Int32, numero2 As Int32, año As Int32) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND NUMERO1 = @NUMERO1 AND @NUMERO2 >= NUMERO2 AND @NUMERO2 <= NUMERO2_HASTA AND YEAR(FECHA) = @AÑO", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
                cm.Parameters.AddWithValue("@NUMERO1", numero1)
                cm.Parameters.AddWithValue("@NUMERO2", numero2)
                cm.Parameters.AddWithValue("@AÑO", año)
                ' COUNT(*) comes back as a boxed integer; CLng unboxes it, so any match at all
                ' gives True.
                If CLng(cm.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Unlike EXISTE_COMPROBANTE, this ignores the voucher type and matches by letter instead.
    ''' NUMERO2 must equal the stored start number exactly, so a number inside a stored range is not
    ''' found.
    ''' </summary>
    Public Shared Function EXISTE(letra As String, numero1 As Int32, numero2 As Int32, año As Int32) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND LETRA = @LETRA AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2 AND YEAR(FECHA) = @AÑO", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@LETRA", letra)
                cm.Parameters.AddWithValue("@NUMERO1", numero1)
                cm.Parameters.AddWithValue("@NUMERO2", numero2)
                cm.Parameters.AddWithValue("@AÑO", año)
                If CLng(cm.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' True when any non-deleted invoice of the current company refers to the client number, for
    ''' example before a client is removed.
    ''' </summary>
    Public Shared Function EXISTE_CLIENTE(numero_cliente As Integer) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND  NUMERO_CLIENTE = @NUMERO_CLIENTE", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                If CLng(cm.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Deleted rows are not filtered out here. If several rows match, ExecuteScalar takes the first
    ''' one. A NULL column becomes 0 through ISNULL, and when no row exists the Nothing result also
    ''' converts to 0 for the Byte return.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOCAL(letra As String, numero1 As Int32, numero2 As Int32, año As Int32) As Byte

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT ISNULL(NUMERO_LOCAL, 0) FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND LETRA = @LETRA AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2 AND YEAR(FECHA) = @AÑO", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@LETRA", letra)
                cm.Parameters.AddWithValue("@NUMERO1", numero1)
                cm.Parameters.AddWithValue("@NUMERO2", numero2)
                cm.Parameters.AddWithValue("@AÑO", año)
                Return cm.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same lookup as SELECT_NUMERO_LOCAL but also keyed by voucher type. It returns the REGISTRO
    ''' number, or 0 when the column is NULL or nothing matches.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(tipo_comprobante As mTiposGeneral.TiposComprobanteENUM, letra As String, numero1 As Int32, numero2 As Int32, año As Int32) As Int32

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT ISNULL(REGISTRO, 0) FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_COMPROBANTE = @TIPO_COMPROBANTE AND LETRA = @LETRA AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2 AND YEAR(FECHA) = @AÑO", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
                cm.Parameters.AddWithValue("@LETRA", letra)
                cm.Parameters.AddWithValue("@NUMERO1", numero1)
                cm.Parameters.AddWithValue("@NUMERO2", numero2)
                cm.Parameters.AddWithValue("@AÑO", año)
                Return cm.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Uses the invoice key (NUMERO_LOCAL, REGISTRO) to read the local number of the invoice this
    ''' row points to, or 0 when there is none.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOCAL_FACTURA(numero_local As Byte, registro As Int32) As Byte

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT ISNULL(NUMERO_LOCAL_FACTURA, 0) FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cm.Parameters.AddWithValue("@REGISTRO", registro)
                Return cm.ExecuteScalar
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Companion of SELECT_NUMERO_LOCAL_FACTURA that returns the pointed-to invoice's REGISTRO.
    ''' Unlike most lookups here, it reports "none" as Int32.MinValue rather than 0.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_FACTURA(numero_local As Byte, registro As Int32) As Int32

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT ISNULL(REGISTRO_FACTURA, 0) FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cm.Parameters.AddWithValue("@REGISTRO", registro)
                ' A missing row gives Nothing, which converts to 0, and a NULL column is already 0
                ' through ISNULL, so both cases reach the check below.
                Dim f As Int32 = cm.ExecuteScalar
                ' Callers must therefore test the result against Int32.MinValue, not 0.
                If f = 0 Then
                    f = Int32.MinValue
                End If
                Return f
            End Using
        End Using

    End Function

    ''' <summary>
    ''' True when some live, non-voided invoice refers to the given invoice through
    ''' NUMERO_LOCAL_FACTURA/REGISTRO_FACTURA. Voided or deleted referrers do not count.
    ''' </summary>
    Public Shared Function EXISTE_REGISTRO_FACTURA(numero_local_factura As Int16, registro_factura As Int32) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA AND ANULADO = 0", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
                cm.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
                If CLng(cm.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Same test for a budget reference. Only REGISTRO_PRESUPUESTO is matched, with no local-number
    ''' column, so any local's invoice referring to that register number counts.
    ''' </summary>
    Public Shared Function EXISTE_REGISTRO_PRESUPUESTO(registro As Int32) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()
            Using cm As New SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS WHERE BORRADO = 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_PRESUPUESTO = @REGISTRO_PRESUPUESTO AND ANULADO = 0", cn)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", registro)
                If CLng(cm.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

#End Region

#Region "DELETE"

    ''' <summary>
    ''' Removes one invoice and everything hanging off it. Every statement except the
    ''' central-database step runs on trs, so a failure anywhere lets the caller roll the whole
    ''' deletion back. The order matters: state is read first, dependent entries and links are
    ''' undone next, and the invoice rows are deleted last.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, numero_local As Byte, registro As Int32)

        ' Read while the invoice row still exists, because the credit-note reversal below depends
        ' on it.
        Dim anulado As Boolean = SELECT_ANULADO(numero_local, registro)
        Dim registro_asiento_tesoreria As Int32
        Dim registro_asiento_stock As Int32

        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            cn.Open()

            ' Runs on trs.Connection with trs attached, as SqlClient requires for a connection
            ' with a pending transaction. This way it also sees changes made earlier in the same
            ' transaction.
            Using cm As New SqlClient.SqlCommand("SELECT REGISTRO FROM ASIENTOS_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL_MOVIMIENTO = @NUMERO_LOCAL_MOVIMIENTO AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@TIPO_MOVIMIENTO", TiposMovimientosTesoreriaENUM.Ventas)
                cm.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local)
                cm.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
                Using dr As SqlClient.SqlDataReader = cm.ExecuteReader
                    ' Only the first matching entry is taken. No row or a NULL column leaves 0,
                    ' which later means "no treasury entry to delete".
                    If dr.Read Then
                        If Not IsDBNull(dr(0)) Then
                            registro_asiento_tesoreria = Convert.ToInt32(dr(0))
                        Else
                            registro_asiento_tesoreria = 0
                        End If
                    Else
                        registro_asiento_tesoreria = 0
                    End If
                    ' The reader is closed before the next command, since a connection without
                    ' MARS allows only one open reader at a time.
                    dr.Close()
                End Using
            End Using

            Using cm As New SqlClient.SqlCommand("SELECT REGISTRO FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)
                cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cm.Parameters.AddWithValue("@TIPO_MOVIMIENTO", TiposMovimientosStockENUM.FacturaVenta)
                cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cm.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro)
                ' This reader is not in a Using block, so the explicit Close below is what frees
                ' the connection for the following commands.
                Dim dr As SqlClient.SqlDataReader = cm.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr.Item(0)) Then
                        ' The value is converted implicitly to Int32. As with treasury, 0 means
                        ' "no stock entry".
                        registro_asiento_stock = dr.Item(0)
                    Else
                        registro_asiento_stock = 0
                    End If
                Else
                    registro_asiento_stock = 0
                End If
                dr.Close()
            End Using

        End Using

        ' Condition of sale and voucher type are read now, before the VENTAS_FACTURAS row is
        ' deleted further down.
        Dim condicion_venta As mTiposGeneral.TiposCondicionVentaENUM = SELECT_CONDICION_VENTA(numero_local, registro)

        Dim tipo_comprobante As Int16 = SELECT_TIPO_COMPROBANTE(numero_local, registro)

        If Not anulado Then
            ' Applies only to non-voided current-account invoices whose voucher type has a
            ' negative sign, as returned by oTIPOS_COMPROBANTE.SELECT_SIGNO. Because VB's And does
            ' not short-circuit, SELECT_SIGNO is called even when the condition of sale is
            ' different.
            If condicion_venta = TiposCondicionVentaENUM.CuentaCorriente And oTIPOS_COMPROBANTE.SELECT_SIGNO(tipo_comprobante) < 0 Then
                REVERTIR_IMPUTACION_FACTURA_NC(trs, numero_local, registro)
            End If
        End If


        ' The accounting entries found above are removed through their own classes, within trs,
        ' before the invoice they point to is gone.
        If registro_asiento_tesoreria <> 0 Then
            oASIENTOS_TESORERIA.DELETE(trs, numero_local, registro_asiento_tesoreria, "BORRA EL REGISTRO")
        End If
        If registro_asiento_stock <> 0 Then
            oASIENTOS_STOCK.DELETE(trs, numero_local, registro_asiento_stock)
        End If

        ' Delivery-note links of this invoice. Each one is undone row by row, so
        ' oVENTAS_FACTURAS_REMITOS can adjust the linked delivery note line.
        Using da As New SqlDataAdapter("SELECT * FROM VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            da.SelectCommand.Transaction = trs
            Dim dt As New DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSDataTable
            da.Fill(dt)
            If dt.Count > 0 Then
                ' Delivery-note links also touch the central database. A separate connection and
                ' its own transaction are used for them, opened only when at least one link row
                ' exists.
                Dim cn As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
                cn.Open()
                Dim trsCentral As SqlTransaction = cn.BeginTransaction
                Try
                    ' Each link row passes this invoice's key and line plus the linked delivery
                    ' note's local number, register and line. Both transactions go to the per-row
                    ' delete.
                    For Each dr As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSRow In dt.Rows
                        oVENTAS_FACTURAS_REMITOS.DELETE(trs, trsCentral, numero_local, registro, dr.RENGLON, dr.NUMERO_LOCAL_REMITO, dr.REGISTRO_REMITO, dr.RENGLON_REMITO)
                    Next
                    ' The central transaction commits here, on its own; trs is still open and is
                    ' committed or rolled back later by the caller.
                    trsCentral.Commit()
                Catch
                    ' Connection is Nothing once a SqlTransaction has already completed, so this
                    ' check keeps Rollback from throwing over the original error.
                    If trsCentral.Connection IsNot Nothing Then
                        trsCentral.Rollback()
                    End If
                    ' The exception is rethrown so the caller can roll back trs as well. The
                    ' Finally block closes the central connection either way.
                    Throw
                Finally
                    cn.Close()
                End Try
                cn = Nothing
            End If
        End Using

        ' Order links are undone row by row within trs only, passing the linked order's local
        ' number, register and line.
        Using da As New SqlDataAdapter("SELECT * FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            da.SelectCommand.Transaction = trs
            Dim dt As New DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOSDataTable
            da.Fill(dt)
            For Each dr As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_PEDIDOSRow In dt.Rows
                oVENTAS_FACTURAS_PEDIDOS.DELETE(trs, numero_local, registro,
                                                dr.RENGLON, dr.NUMERO_LOCAL_PEDIDO, dr.REGISTRO_PEDIDO, dr.RENGLON_PEDIDO)
            Next
        End Using

        ' Reverse direction: delivery notes that point to this invoice. The filter is on their
        ' NUMERO_LOCAL_FACTURA/REGISTRO_FACTURA, and each row's own NUMERO_LOCAL/REGISTRO/RENGLON
        ' identify the delivery note side.
        Using da As New SqlDataAdapter("SELECT * FROM VENTAS_REMITOS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA", trs.Connection)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_FACTURA", registro)
            da.SelectCommand.Transaction = trs
            Dim dt As New DataTable
            da.Fill(dt)
            ' The untyped DataTable is read by column name, and the values are passed as objects
            ' to oVENTAS_REMITOS_FACTURAS.DELETE.
            For Each dr As DataRow In dt.Rows
                oVENTAS_REMITOS_FACTURAS.DELETE(trs, dr("NUMERO_LOCAL"), dr("REGISTRO"), dr("RENGLON"), dr("NUMERO_LOCAL_FACTURA"), dr("REGISTRO_FACTURA"), dr("RENGLON_FACTURA"))
            Next
        End Using

        ' Invoice-to-invoice links owned by this invoice are undone row by row through
        ' oVENTAS_FACTURAS_FACTURAS.
        Using da As New SqlDataAdapter("SELECT * FROM VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            da.SelectCommand.Transaction = trs
            Dim dt As New DataTable
            da.Fill(dt)
            For Each dr As DataRow In dt.Rows
                oVENTAS_FACTURAS_FACTURAS.DELETE(trs, dr("NUMERO_LOCAL"), dr("registro"), dr("renglon"), dr("NUMERO_LOCAL_FACTURA"), dr("REGISTRO_FACTURA"), dr("renglon_factura"))
            Next
        End Using

        ' The header row is deleted only after every lookup that needs it has run. From here on,
        ' SELECT_ANULADO, SELECT_CONDICION_VENTA and similar lookups would no longer find this
        ' invoice.
        Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.ExecuteNonQuery()
        End Using
        ' Child tables keyed by the same (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO) are cleared one
        ' by one in the same transaction.
        Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.ExecuteNonQuery()
        End Using
        Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.ExecuteNonQuery()
        End Using
        Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.ExecuteNonQuery()
        End Using
        Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_ERRORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.ExecuteNonQuery()
        End Using
        ' The three link tables handled row by row above are cleared again here. This removes
        ' whatever rows for this invoice still remain after the per-row deletes.
        Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_REMITOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.ExecuteNonQuery()
        End Using
        Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.ExecuteNonQuery()
        End Using
        Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cm.Parameters.AddWithValue("@REGISTRO", registro)
            cm.ExecuteNonQuery()
        End Using

    End Sub

#End Region

End Class
