''' <summary>
''' Stores and queries stock entry headers in ASIENTOS_STOCK, each keyed by REGISTRO_CUIT,
''' NUMERO_LOCAL and REGISTRO, and keeps their item rows in oASIENTOS_STOCK_ITEMS in step with them.
''' Every write runs on a caller-owned SqlTransaction, so a header and its items commit or roll back
''' together. Most reads open their own connection and see only committed data. INSERT numbers the
''' header through SELECT_MAX_REGISTRO and then writes the items under the same key, while UPDATE
''' and DELETE clear the items before touching the header. The balance queries sum item ingress
''' minus egress, joined back to their headers.
''' </summary>
Public Class oASIENTOS_STOCK
    'Este tipo de variables hacen que las consultas se hagan via codigo y no por stored procedures, esto en algunos casos me sirve mucho, principalmente para mantenimientos generales donde todos los campos son cargados.
    Public SQL As String = "SELECT ASIENTOS_STOCK.* FROM ASIENTOS_STOCK"

#Region "Insert - Update - Select - Exist - Delete"
    ''' <summary>
    ''' Creates the table inside the caller's transaction. The composite primary key makes REGISTRO
    ''' unique only within one REGISTRO_CUIT and NUMERO_LOCAL pair, which is exactly the scope
    ''' SELECT_MAX_REGISTRO numbers in. Running it when the table already exists makes SQL Server
    ''' raise an error, which surfaces from ExecuteNonQuery.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL = "CREATE TABLE ASIENTOS_STOCK (" &
                        "REGISTRO_CUIT INTEGER Not NULL, " &
                        "NUMERO_LOCAL TINYINT Not NULL, " &
                        "REGISTRO INTEGER Not NULL, " &
                        "FECHA DATETIME, " &
                        "TIPO_MOVIMIENTO TINYINT, " &
                        "REGISTRO_MOVIMIENTO INT, " &
                        "NOMBRE_COMPROBANTE NVARCHAR(80), " &
                        "COMPROBANTE_LETRA NVARCHAR(1), " &
                        "COMPROBANTE_NUMERO1 INT, " &
                        "COMPROBANTE_NUMERO2 INT, " &
                        "NUMERO_CLIENTE INT, " &
                        "NUMERO_PROVEEDOR INT, " &
                        "TIPO_DOCUMENTO SMALLINT, " &
                        "NUMERO_DOCUMENTO NVARCHAR(15), " &
                        "NOMBRE NVARCHAR(50), " &
                        "NUMERO_VENDEDOR INT, " &
                        "DESCRIPCION NVARCHAR(255), " &
                        "NUMERO_CAJA SMALLINT, " &
                        "NUMERO_CIERRE_CAJA INT, " &
                        "ANULADO BIT, " &
                        "BORRADO BIT, " &
                        "F_ALTA DATETIME, " &
                        "F_MODI DATETIME, " &
                        "F_BORR DATETIME, " &
                        "USUARIO NVARCHAR(30), " &
                        "FLAG_ARCHIVAR BIT, " &
                        "NUMERO_TRANSMISION INT, " &
                    "CONSTRAINT PK_ASIENTOS_STOCK PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"
        ' The command takes both trs.Connection and trs. SqlClient refuses to run a command on a
        ' connection that has a pending local transaction unless the command is enlisted in it,
        ' and every transactional method below follows the same pattern.
        Using cmd As New System.Data.SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the REGISTRO given to the new header. REGISTRO_CUIT and NUMERO_LOCAL come from mDB
    ''' rather than from the arguments, so a header is always created for the session's own local.
    ''' Integer arguments passed as Integer.MinValue, and numero_caja passed as Short.MinValue, are
    ''' written as NULL instead of as numbers.
    ''' </summary>
    Public Shared Function INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosStockENUM, ByVal registro_movimiento As Integer, ByVal fecha As DateTime, ByVal nombre_comprobante As String, ByVal comprobante_letra As String, ByVal comprobante_numero1 As Integer, ByVal comprobante_numero2 As Integer, ByVal numero_cliente As Integer, ByVal numero_proveedor As Integer, ByVal tipo_documento As Short, ByVal numero_documento As String, ByVal nombre As String, ByVal numero_vendedor As Integer, ByVal descripcion As String, ByVal numero_caja As Short, ByVal numero_cierre_caja As Integer, ByVal dsASIENTOS_STOCK_ITEMS As DataSetASIENTOS_STOCK) As Integer
        ' The next number is the locked maximum plus one, read inside trs. For example, if this
        ' CUIT and local already hold registros 1, 2 and 7, the new header gets 8; an empty table
        ' yields ISNULL 0, so the first header gets 1. Because of the lock hints, a second INSERT
        ' for the same pair waits until trs ends rather than reading the same maximum.
        Dim registro As Integer = SELECT_MAX_REGISTRO(trs) + 1

        Using cmd As New System.Data.SqlClient.SqlCommand("INSERT INTO ASIENTOS_STOCK " &
        "(REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, TIPO_MOVIMIENTO, REGISTRO_MOVIMIENTO, FECHA, NOMBRE_COMPROBANTE, COMPROBANTE_LETRA, COMPROBANTE_NUMERO1, COMPROBANTE_NUMERO2, NUMERO_CLIENTE, NUMERO_PROVEEDOR, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NOMBRE, NUMERO_VENDEDOR, DESCRIPCION, NUMERO_CAJA, NUMERO_CIERRE_CAJA, ANULADO, BORRADO, F_ALTA, USUARIO, FLAG_ARCHIVAR, NUMERO_TRANSMISION) " &
        "VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @TIPO_MOVIMIENTO, @REGISTRO_MOVIMIENTO, @FECHA, @NOMBRE_COMPROBANTE, @COMPROBANTE_LETRA, @COMPROBANTE_NUMERO1, @COMPROBANTE_NUMERO2, @NUMERO_CLIENTE, @NUMERO_PROVEEDOR, @TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, @NOMBRE, @NUMERO_VENDEDOR, @DESCRIPCION, @NUMERO_CAJA, @NUMERO_CIERRE_CAJA, @ANULADO, @BORRADO, @F_ALTA, @USUARIO, @FLAG_ARCHIVAR, @NUMERO_TRANSMISION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NOMBRE_COMPROBANTE", nombre_comprobante)
            cmd.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)
            ' Integer.MinValue acts as the "no value" marker. A voucher number of 0 is stored as
            ' 0, and only Integer.MinValue becomes NULL. The same rule applies to the client,
            ' supplier, seller and cash-closing numbers below.
            If comprobante_numero1 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
            End If
            If comprobante_numero2 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
            End If
            If numero_cliente <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            If numero_vendedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' -32768 is Short.MinValue, the same "no value" marker for the Short cash number.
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
            ' A new header starts not annulled and not soft-deleted, with F_ALTA set to the client
            ' machine's current time. F_ALTA is the column SELECT_STOCK_HISTORICO filters on.
            cmd.Parameters.AddWithValue("@ANULADO", False)
            cmd.Parameters.AddWithValue("@BORRADO", False)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            ' FLAG_ARCHIVAR is set to True on insert, and UPDATE sets it again on every edit.
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' NUMERO_TRANSMISION is read through the same transaction, so the read takes part in
            ' trs together with this insert.
            cmd.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
            cmd.ExecuteNonQuery()
        End Using

        ' The items are written only after the header, because they need the registro generated
        ' above. They use mDB.P_NUMERO_LOCAL, matching the header's NUMERO_LOCAL. If this call
        ' throws, the caller can roll back trs and the header insert is undone with it.
        oASIENTOS_STOCK_ITEMS.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsASIENTOS_STOCK_ITEMS)

        Return registro
    End Function

    ''' <summary>
    ''' Rewrites a header's editable fields and replaces its whole item list with the dataset
    ''' contents. ANULADO, BORRADO, F_ALTA, NUMERO_CAJA, NUMERO_CIERRE_CAJA and NUMERO_TRANSMISION
    ''' are not in the SET list, so an edit keeps them. The row is located by mDB.REGISTRO_CUIT plus
    ''' the given numero_local and registro, so headers of other locals can be edited.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal numero_almacen As Short, ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosStockENUM, ByVal registro_movimiento As Integer, ByVal fecha As DateTime, ByVal nombre_comprobante As String, ByVal comprobante_letra As String, ByVal comprobante_numero1 As Integer, ByVal comprobante_numero2 As Integer, ByVal numero_cliente As Integer, ByVal numero_proveedor As Integer, ByVal tipo_documento As Short, ByVal numero_documento As String, ByVal nombre As String, ByVal numero_vendedor As Integer, ByVal descripcion As String, dtAsientos_stock_items As DataSetASIENTOS_STOCK)
        ' The existing items are deleted first so that the reinsert at the end leaves exactly the
        ' dataset's rows. Without this step, old items would remain beside the new ones or clash
        ' with their keys. If no header matches, the UPDATE below touches no row, but the items
        ' are still deleted and reinserted.
        oASIENTOS_STOCK_ITEMS.DELETE(trs, numero_local, registro)

        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE ASIENTOS_STOCK " &
        "Set FECHA = @FECHA, " &
        "TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO, " &
        "REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO, " &
        "NOMBRE_COMPROBANTE = @NOMBRE_COMPROBANTE, " &
        "COMPROBANTE_LETRA = @COMPROBANTE_LETRA, " &
        "COMPROBANTE_NUMERO1 = @COMPROBANTE_NUMERO1, " &
        "COMPROBANTE_NUMERO2 = @COMPROBANTE_NUMERO2, " &
        "NUMERO_CLIENTE = @NUMERO_CLIENTE, " &
        "NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, " &
        "TIPO_DOCUMENTO = @TIPO_DOCUMENTO, " &
        "NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, " &
        "NOMBRE = @NOMBRE, " &
        "NUMERO_VENDEDOR = @NUMERO_VENDEDOR, " &
        "DESCRIPCION = @DESCRIPCION, " &
        "F_MODI = @F_MODI, " &
        "USUARIO = @USUARIO, " &
        "FLAG_ARCHIVAR = @FLAG_ARCHIVAR " &
        "WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And NUMERO_LOCAL = " & numero_local & " And REGISTRO = " & registro, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
            cmd.Parameters.AddWithValue("@NOMBRE_COMPROBANTE", nombre_comprobante)
            cmd.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)
            ' Same Integer.MinValue-to-NULL mapping as INSERT, so a value cleared in an edit is
            ' stored as NULL rather than as a number.
            If comprobante_numero1 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
            End If
            If comprobante_numero2 <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
            End If
            If numero_cliente <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            If numero_vendedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' F_MODI takes the current time and USUARIO is overwritten with the session user, so
            ' after an edit USUARIO names the last editor, not the creator.
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            cmd.ExecuteNonQuery()
        End Using

        ' The items are reinserted under the same numero_local and registro, inside the same trs
        ' as the delete above.
        oASIENTOS_STOCK_ITEMS.INSERT(trs, numero_local, registro, dtAsientos_stock_items)
    End Sub

    ''' <summary>
    ''' Finds the header created for a given source movement, identified by movement type plus
    ''' registro_movimiento within a local of the current CUIT. It returns 0 when none exists; 0
    ''' cannot be a generated registro because numbering starts at 1. If several headers match, the
    ''' first row the reader returns is used, and with no ORDER BY that row is unspecified. It runs
    ''' on its own connection, so it does not see rows the caller has inserted but not yet
    ''' committed.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosStockENUM, ByVal numero_local As Byte, ByVal registro_movimiento As Integer) As Integer
        Dim registro As Integer

        Using cxn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cxn.Open()
            Using cmd As New SqlClient.SqlCommand("Select REGISTRO FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = @REGISTRO_CUIT And NUMERO_LOCAL = @NUMERO_LOCAL And TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO And REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", cxn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
                cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
                Dim mDR As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' Both the "no row" case and a NULL value collapse to 0, so callers only need to
                ' test for 0.
                If mDR.Read Then
                    If Not IsDBNull(mDR(0)) Then
                        registro = mDR(0)
                    Else
                        registro = 0
                    End If
                Else
                    registro = 0
                End If
                mDR.Close()
            End Using
        End Using

        Return registro
    End Function

    ''' <summary>
    ''' Sirve para saber si el registo esta cargado en la tabla
    ''' </summary>
    Public Shared Function EXISTE(ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosStockENUM, ByVal numero_local As Byte, ByVal registro_movimiento As Integer) As Boolean
        ' Uses the same filter as SELECT_REGISTRO but counts the matches. The result is True for
        ' one or more matching headers, annulled and soft-deleted ones included, since ANULADO and
        ' BORRADO are not tested. COUNT(*) returns an int, so CInt converts it without loss.
        Dim bolRes As Boolean
        Using cxn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cxn.Open()
            Using cmd As New SqlClient.SqlCommand("Select COUNT(*) FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = @REGISTRO_CUIT And NUMERO_LOCAL = @NUMERO_LOCAL And TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO And REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", cxn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
                cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
                If CInt(cmd.ExecuteScalar) > 0 Then
                    bolRes = True
                Else
                    bolRes = False
                End If
            End Using
        End Using
        Return bolRes
    End Function

    ''' <summary>
    ''' Transactional overload of SELECT_REGISTRO. Because the command runs on trs, it sees headers
    ''' written earlier in the same uncommitted transaction, for example one just created by INSERT.
    ''' It returns 0 when nothing matches, under the same rules as the other overload.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO(ByVal trs As SqlClient.SqlTransaction, ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosStockENUM, ByVal numero_local As Byte, ByVal registro_movimiento As Integer) As Integer
        Dim registro As Integer

        Using cxn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cxn.Open()
            Using cmd As New SqlClient.SqlCommand("Select REGISTRO FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = @REGISTRO_CUIT And NUMERO_LOCAL = @NUMERO_LOCAL And TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO And REGISTRO_MOVIMIENTO = @REGISTRO_MOVIMIENTO", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
                cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
                Dim mDR As SqlClient.SqlDataReader = cmd.ExecuteReader
                If mDR.Read Then
                    If Not IsDBNull(mDR(0)) Then
                        registro = mDR(0)
                    Else
                        registro = 0
                    End If
                Else
                    registro = 0
                End If
                mDR.Close()
            End Using
        End Using

        Return registro
    End Function

    ''' <summary>
    ''' Balance of one item code up to a date, over every local and every warehouse of the current
    ''' CUIT, ignoring annulled headers. SUM(ingress) minus SUM(egress) is NULL when no rows match,
    ''' which is turned into 0 below. For example, ingresses of 10 and 5 and an egress of 4 give 11.
    ''' </summary>
    Public Shared Function SELECT_ITEMS_SALDO_FECHA(ByVal registro_item As Integer, ByVal fecha As Date) As Decimal
        Dim saldo As Decimal

        Using cxn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cxn.Open()
            ' The date is sent as an unseparated yyyyMMdd literal, which SQL Server reads the same
            ' way under any language setting. The literal means midnight of that day. A header
            ' whose FECHA has a later time on the same day is therefore excluded, and only earlier
            ' days or exactly midnight count.
            Dim strSQL As String = "Select SUM(CANTIDAD_INGRESO) - SUM(CANTIDAD_EGRESO) FROM ASIENTOS_STOCK_ITEMS INNER JOIN ASIENTOS_STOCK On ASIENTOS_STOCK.REGISTRO_CUIT = ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT And ASIENTOS_STOCK.NUMERO_LOCAL = ASIENTOS_STOCK_ITEMS.NUMERO_LOCAL And ASIENTOS_STOCK.REGISTRO = ASIENTOS_STOCK_ITEMS.REGISTRO WHERE ASIENTOS_STOCK.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And ASIENTOS_STOCK.ANULADO = 0 And ASIENTOS_STOCK_ITEMS.CODIGO = " & registro_item & " And ASIENTOS_STOCK.FECHA <= '" & Format(fecha, "yyyyMMdd") & "'"
            Using cmd As New SqlClient.SqlCommand(strSQL, cxn)
                Dim mDR = cmd.ExecuteReader
                If mDR.Read Then
                    If mDR(0) IsNot DBNull.Value Then
                        saldo = mDR(0)
                    Else
                        saldo = 0
                    End If
                Else
                    saldo = 0
                End If
                mDR.Close()
            End Using
        End Using

        Return saldo
    End Function

    Public Shared Function SELECT_ITEMS_SALDO_FECHA_POR_ALMACEN(ByVal registro_item As String, ByVal numero_almacen As Short, ByVal fecha As Date) As Decimal
        Dim decSaldo As Decimal

        Using cxn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cxn.Open()
            Dim strSQL As String = "SELECT SUM(CANTIDAD_INGRESO) - SUM(CANTIDAD_EGRESO) FROM ASIENTOS_STOCK_ITEMS INNER JOIN ASIENTOS_STOCK ON ASIENTOS_STOCK.REGISTRO_CUIT = ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT AND ASIENTOS_STOCK.NUMERO_LOCAL = ASIENTOS_STOCK_ITEMS.NUMERO_LOCAL AND ASIENTOS_STOCK.REGISTRO = ASIENTOS_STOCK_ITEMS.REGISTRO WHERE ASIENTOS_STOCK.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND ASIENTOS_STOCK.ANULADO = 0 AND ASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = " & numero_almacen & " AND ASIENTOS_STOCK_ITEMS.CODIGO = @CODIGO AND ASIENTOS_STOCK.FECHA <= '" & Format(fecha, "yyyyMMdd") & "'"
            Using cmd As New SqlClient.SqlCommand(strSQL, cxn)
                cmd.Parameters.AddWithValue("@CODIGO", registro_item)
                Dim dtrDataReader = cmd.ExecuteReader
                If dtrDataReader.Read Then
                    If dtrDataReader(0) IsNot DBNull.Value Then
                        decSaldo = dtrDataReader(0)
                    Else
                        decSaldo = 0
                    End If
                Else
                    decSaldo = 0
                End If
                dtrDataReader.Close()
            End Using
        End Using

        Return decSaldo
    End Function

    ''' <summary>
    ''' Marks a header as annulled without touching its items. The two SALDO_FECHA queries then
    ''' leave the header out because they test ANULADO = 0. SELECT_STOCK_ACTUAL and
    ''' SELECT_STOCK_HISTORICO have no ANULADO condition, so they still count it.
    ''' </summary>
    Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE ASIENTOS_STOCK SET ANULADO = 1 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Clears the annulled mark. The items were never removed, so the entry counts again in the
    ''' SALDO_FECHA balances exactly as before.
    ''' </summary>
    Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE ASIENTOS_STOCK SET ANULADO = 0 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Removes a header and its items for good, inside trs.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Dim anulado As Boolean

        Using cmd As New System.Data.SqlClient.SqlCommand("SELECT ANULADO FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            anulado = cmd.ExecuteScalar
        End Using

        ' The items go first, so no item rows are left keyed to a header that no longer exists. If
        ' the caller rolls back trs, both deletes are undone together.
        oASIENTOS_STOCK_ITEMS.DELETE(trs, numero_local, registro)

        Using cmd As New System.Data.SqlClient.SqlCommand("DELETE FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Soft delete: sets BORRADO and leaves the header and its items in place. None of the balance
    ''' or existence queries in this class test BORRADO, so the entry still counts in them.
    ''' </summary>
    Public Shared Sub DELETE_SOFT(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Dim anulado As Boolean
        Using cmd As New System.Data.SqlClient.SqlCommand("SELECT ANULADO FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            anulado = cmd.ExecuteScalar
        End Using
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE ASIENTOS_STOCK SET BORRADO = 1 WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
#End Region

#Region "Select compuestos"
    ''' <summary>
    ''' Returns the highest REGISTRO for the current CUIT and the session local, or 0 when there is
    ''' none. UPDLOCK with HOLDLOCK keeps that key range locked until trs commits or rolls back.
    ''' That lock is what lets INSERT add one to this value without another transaction picking the
    ''' same number.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO(ByVal trs As SqlClient.SqlTransaction) As Integer
        Dim intRegistro As Integer
        Using cmd As New System.Data.SqlClient.SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM ASIENTOS_STOCK WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & mDB.P_NUMERO_LOCAL, trs.Connection, trs)
            intRegistro = cmd.ExecuteScalar
        End Using
        Return intRegistro
    End Function

    ''' <summary>
    ''' Current stock of one code and item type in one warehouse, summed over every local of the
    ''' CUIT and every header date. Each item row contributes its ingress minus its egress; for
    ''' example, rows of +10, -3 and +5 give 12. The inner join counts only item rows whose header
    ''' exists.
    ''' </summary>
    Public Shared Function SELECT_STOCK_ACTUAL(ByVal codigo As String, ByVal numero_almacen As Short, ByVal tipo_item_stock As String) As Decimal
        Dim decStockActual As Decimal
        Using cxn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cxn.Open()
            Dim strSQL As String = "SELECT ISNULL(SUM(CANTIDAD_INGRESO - CANTIDAD_EGRESO), 0) AS STOCK_ACTUAL FROM ASIENTOS_STOCK_ITEMS INNER JOIN ASIENTOS_STOCK ON ASIENTOS_STOCK.REGISTRO_CUIT = ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT AND ASIENTOS_STOCK.NUMERO_LOCAL = ASIENTOS_STOCK_ITEMS.NUMERO_LOCAL AND ASIENTOS_STOCK.REGISTRO = ASIENTOS_STOCK_ITEMS.REGISTRO WHERE ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND ASIENTOS_STOCK_ITEMS.CODIGO = @CODIGO AND ASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCK = @TIPO_ITEM_STOCK AND ASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = @NUMERO_ALMACEN"
            Using cmd As New SqlClient.SqlCommand(strSQL, cxn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", tipo_item_stock)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                ' ISNULL in the query turns the "no rows" NULL into 0, so ExecuteScalar always
                ' returns a number that converts to Decimal.
                decStockActual = cmd.ExecuteScalar
            End Using
        End Using
        Return decStockActual
    End Function

    ''' <summary>
    ''' Same sum as SELECT_STOCK_ACTUAL, but it keeps only headers whose F_ALTA is at or before
    ''' fecha_hasta. F_ALTA is the time INSERT recorded the header, not its document FECHA. The
    ''' comparison is done at full date and time, unlike the midnight cut-off in the SALDO_FECHA
    ''' queries.
    ''' </summary>
    Public Shared Function SELECT_STOCK_HISTORICO(ByVal codigo As String, ByVal numero_almacen As Short, ByVal tipo_item_stock As String, ByVal fecha_hasta As Date) As Decimal
        Dim decStockActual As Decimal
        Using cxn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cxn.Open()
            Dim strSQL As String = "SELECT ISNULL(SUM(CANTIDAD_INGRESO - CANTIDAD_EGRESO), 0) AS STOCK_ACTUAL FROM ASIENTOS_STOCK_ITEMS INNER JOIN ASIENTOS_STOCK ON ASIENTOS_STOCK.REGISTRO_CUIT = ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT AND ASIENTOS_STOCK.NUMERO_LOCAL = ASIENTOS_STOCK_ITEMS.NUMERO_LOCAL AND ASIENTOS_STOCK.REGISTRO = ASIENTOS_STOCK_ITEMS.REGISTRO WHERE ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND ASIENTOS_STOCK_ITEMS.CODIGO = @CODIGO AND ASIENTOS_STOCK_ITEMS.TIPO_ITEM_STOCK = @TIPO_ITEM_STOCK AND ASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = @NUMERO_ALMACEN AND ASIENTOS_STOCK.F_ALTA <= @F_ALTA"
            Using cmd As New SqlClient.SqlCommand(strSQL, cxn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", tipo_item_stock)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                cmd.Parameters.AddWithValue("@F_ALTA", fecha_hasta)
                decStockActual = cmd.ExecuteScalar
            End Using
        End Using
        Return decStockActual
    End Function

    ''' <summary>
    ''' True when at least one header of the current CUIT, in any local, references the supplier;
    ''' annulled and soft-deleted headers count too. CLng reads the COUNT result, and any count
    ''' above 0 gives True.
    ''' </summary>
    Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean
        Dim bolRes As Boolean
        Using cxn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cxn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", cxn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    bolRes = True
                Else
                    bolRes = False
                End If
            End Using
        End Using
        Return bolRes
    End Function

    ''' <summary>
    ''' Same check as EXISTE_PROVEEDOR, applied to the client number column.
    ''' </summary>
    Public Shared Function EXISTE_CLIENTE(ByVal numero_cliente As Integer) As Boolean
        Dim bolRes As Boolean
        Using cxn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cxn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_STOCK WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_CLIENTE = @NUMERO_CLIENTE", cxn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    bolRes = True
                Else
                    bolRes = False
                End If
            End Using
        End Using
        Return bolRes
    End Function

    ''' <summary>
    ''' Stamps only the modification time and user on one header, both supplied by the caller,
    ''' inside trs. It leaves every other column unchanged, and it changes no row if the key does
    ''' not match.
    ''' </summary>
    Public Shared Sub UPDATE_F_MODI(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal f_modi As Date, ByVal usuario As String)
        Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE ASIENTOS_STOCK SET F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@F_MODI", f_modi)
            cmd.Parameters.AddWithValue("@USUARIO", usuario)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

#End Region

#Region "Rectificaciones"
    ''' <summary>
    ''' The warehouse number lives on the item rows, so the change is delegated to
    ''' oASIENTOS_STOCK_ITEMS. Afterwards the header's F_MODI and USUARIO are stamped so the header
    ''' records that it was modified. Both steps run on the same trs and commit or roll back
    ''' together.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_ALMACEN(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal numero_almacen As Short)
        oASIENTOS_STOCK_ITEMS.RECTIFICAR_NUMERO_ALMACEN(trs, numero_local, registro, numero_almacen)
        UPDATE_F_MODI(trs, numero_local, registro, Date.Now, mDB.USUARIO)
    End Sub
#End Region
End Class
