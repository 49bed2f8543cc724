''' <summary>
''' Keeps the table that links invoice lines (NUMERO_LOCAL, REGISTRO, RENGLON) to order lines
''' (REGISTRO_PEDIDO, RENGLON_PEDIDO) with a quantity, and keeps
''' VENTAS_PEDIDOS_ITEMS.CANTIDAD_IMPUTADO in step with those links. Write methods run inside the
''' caller's transaction, while read methods open their own connection. APLICAR_IMPUTACION adds a
''' quantity to the order item, and REVERTIR_IMPUTACION subtracts the quantity currently stored on
''' the link. Because of that, callers that change a link revert before they rewrite or delete the
''' row, and apply afterwards. When the invoice or order is annulled, the item total is left
''' untouched. Every query is scoped to mDB.REGISTRO_CUIT.
''' </summary>
Public Class oVENTAS_FACTURAS_PEDIDOS

   ''' <summary>
   ''' The primary key covers all seven key columns, so one invoice line may point at several order
   ''' lines and one order line at several invoice lines, but each exact pairing only once. SQL
   ''' Server makes the primary key columns NOT NULL even where the column list leaves nullability
   ''' unstated.
   ''' </summary>
   Shared Sub [CREATE](ByVal trs As SqlClient.SqlTransaction)
      Dim sql As String
      sql = "
      CREATE TABLE VENTAS_FACTURAS_PEDIDOS (
      REGISTRO_CUIT INTEGER NOT NULL, 
      NUMERO_LOCAL INTEGER NOT NULL, 
      REGISTRO INTEGER NOT NULL, 
      RENGLON SMALLINT, 
      NUMERO_LOCAL_PEDIDO TINYINT NOT NULL, 
      REGISTRO_PEDIDO INTEGER NOT NULL, 
      RENGLON_PEDIDO INTEGER, 
      CANTIDAD FLOAT, 
      CONSTRAINT PK_VENTAS_FACTURAS_PEDIDOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_PEDIDO, REGISTRO_PEDIDO, RENGLON_PEDIDO))"
      Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Stores the link first and then adds cantidad to the order item's imputed total, unless the
   ''' invoice or the order is annulled. For example, an item with CANTIDAD_IMPUTADO 4 that gets a
   ''' link of 3 ends at 7. A duplicate key fails at the insert, before the total is touched.
   ''' </summary>
   Shared Sub [INSERT](ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16, ByVal numero_local_pedido As Byte, ByVal registro_pedido As Integer, ByVal renglon_pedido As Int16, ByVal cantidad As Decimal)
      Dim sql As String
      sql = "INSERT INTO VENTAS_FACTURAS_PEDIDOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_PEDIDO, REGISTRO_PEDIDO, RENGLON_PEDIDO, CANTIDAD) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @NUMERO_LOCAL_PEDIDO, @REGISTRO_PEDIDO, @RENGLON_PEDIDO, @CANTIDAD)"

      Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@RENGLON", renglon)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL_PEDIDO", numero_local_pedido)
         cmd.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         cmd.Parameters.AddWithValue("@RENGLON_PEDIDO", renglon_pedido)
         cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
         cmd.ExecuteNonQuery()
      End Using
      Dim ANULADO_FACTURA As Boolean
      ' ExecuteScalar returns Nothing when no invoice row matches, and CBool of Nothing is False,
      ' so a missing invoice counts as not annulled.
      Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO =  " & registro, trs.Connection, trs)
         If CBool(cmd.ExecuteScalar) Then
            ANULADO_FACTURA = True
         Else
            ANULADO_FACTURA = False
         End If
      End Using
      Dim ANULADO_PEDIDO As Boolean
      ' The order is found by REGISTRO_CUIT and REGISTRO alone; numero_local_pedido only goes into
      ' the link row.
      Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO =  " & registro_pedido, trs.Connection, trs)
         If CBool(cmd.ExecuteScalar) Then
            ANULADO_PEDIDO = True
         Else
            ANULADO_PEDIDO = False
         End If
      End Using
      ' With either side annulled, the link is still kept, but it does not count toward the item's
      ' imputed quantity.
      If ANULADO_FACTURA Or ANULADO_PEDIDO Then
      Else
         APLICAR_IMPUTACION(trs, registro_pedido, renglon_pedido, cantidad)
      End If

   End Sub

   ''' <summary>
   ''' Reverts the link's effect on the order item and then deletes the row. The revert must come
   ''' first because REVERTIR_IMPUTACION reads CANTIDAD from this very row.
   ''' </summary>
   Shared Sub [DELETE](ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16, ByVal numero_local_pedido As Byte, ByVal registro_pedido As Integer, ByVal renglon_pedido As Int16)
      Dim ANULADO_FACTURA As Boolean
      Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO =  " & registro, trs.Connection, trs)
         If CBool(cmd.ExecuteScalar) Then
            ANULADO_FACTURA = True
         Else
            ANULADO_FACTURA = False
         End If
      End Using
      Dim BORRADO_FACTURA As Boolean
      Using cmd As New SqlClient.SqlCommand("SELECT BORRADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO =  " & registro, trs.Connection, trs)
         If CBool(cmd.ExecuteScalar) Then
            BORRADO_FACTURA = True
         Else
            BORRADO_FACTURA = False
         End If
      End Using
      Dim ANULADO_PEDIDO As Boolean
      Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO =  " & registro_pedido, trs.Connection, trs)
         If CBool(cmd.ExecuteScalar) Then
            ANULADO_PEDIDO = True
         Else
            ANULADO_PEDIDO = False
         End If
      End Using
      ' Unlike INSERT and UPDATE_CANTIDAD, a deleted (BORRADO) invoice also skips the revert here.
      If ANULADO_FACTURA Or ANULADO_PEDIDO Or BORRADO_FACTURA Then
      Else
         REVERTIR_IMPUTACION(trs, numero_local, registro, renglon, registro_pedido, renglon_pedido)
      End If
      Dim sql As String
      ' All seven key columns are matched, so at most one row is removed.
      sql = "DELETE VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_PEDIDO = @NUMERO_LOCAL_PEDIDO AND REGISTRO_PEDIDO = @REGISTRO_PEDIDO AND RENGLON_PEDIDO = @RENGLON_PEDIDO"

      Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@RENGLON", renglon)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL_PEDIDO", numero_local_pedido)
         cmd.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         cmd.Parameters.AddWithValue("@RENGLON_PEDIDO", renglon_pedido)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Moves the item's imputed total from the old quantity to the new one in three steps: subtract
   ''' the stored quantity, overwrite CANTIDAD, add the new quantity. For example, with stored 5,
   ''' new 3 and imputed 10, the total goes 10 to 5 to 8, a net change of -2.
   ''' </summary>
   Shared Sub UPDATE_CANTIDAD(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16, ByVal registro_pedido As Integer, ByVal renglon_pedido As Int16, ByVal cantidad As Decimal)

      Dim ANULADO_FACTURA As Boolean
      Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO =  " & registro, trs.Connection, trs)
         If CBool(cmd.ExecuteScalar) Then
            ANULADO_FACTURA = True
         Else
            ANULADO_FACTURA = False
         End If
      End Using
      Dim ANULADO_PEDIDO As Boolean
      Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO =  " & registro_pedido, trs.Connection, trs)
         If CBool(cmd.ExecuteScalar) Then
            ANULADO_PEDIDO = True
         Else
            ANULADO_PEDIDO = False
         End If
      End Using
      ' The revert has to run before the UPDATE below, while the row still holds the old quantity.
      If ANULADO_FACTURA Or ANULADO_PEDIDO Then
      Else
         REVERTIR_IMPUTACION(trs, numero_local, registro, renglon, registro_pedido, renglon_pedido)
      End If

      Dim sql As String
      ' NUMERO_LOCAL_PEDIDO is not in this WHERE clause, so every link matching the other keys
      ' gets the new quantity.
      sql = "UPDATE VENTAS_FACTURAS_PEDIDOS SET CANTIDAD = @CANTIDAD WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_PEDIDO = @REGISTRO_PEDIDO AND RENGLON_PEDIDO = @RENGLON_PEDIDO"
      Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@RENGLON", renglon)
         cmd.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         cmd.Parameters.AddWithValue("@RENGLON_PEDIDO", renglon_pedido)
         cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
         cmd.ExecuteNonQuery()
      End Using
      ' The annulled flags read at the start are reused here, so the revert and the apply are
      ' either both done or both skipped. The item total therefore only ever moves by new minus
      ' old.
      If ANULADO_FACTURA Or ANULADO_PEDIDO Then
      Else
         APLICAR_IMPUTACION(trs, registro_pedido, renglon_pedido, cantidad)
      End If
   End Sub

   ''' <summary>
   ''' Adds cantidad to the order item in a single UPDATE, so no read of the current total is
   ''' needed. A negative cantidad lowers it. If no item row matches, nothing changes and no error
   ''' is raised.
   ''' </summary>
   Shared Sub APLICAR_IMPUTACION(ByVal trs As SqlClient.SqlTransaction, ByVal registro_pedido As Integer, ByVal renglon_pedido As Int16, ByVal cantidad As Decimal)
      Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_PEDIDOS_ITEMS SET CANTIDAD_IMPUTADO = CANTIDAD_IMPUTADO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro_pedido)
         cmd.Parameters.AddWithValue("@RENGLON", renglon_pedido)
         cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   Shared Sub REVERTIR_IMPUTACION(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16, ByVal registro_pedido As Integer, ByVal renglon_pedido As Int16)
      ' Subtracts the quantity stored on the link, not a caller-supplied one, so the row must
      ' still hold its old CANTIDAD when this runs. It is read within trs.
      Dim cantidad_actual As Decimal
      Using cmdCantidad As New SqlClient.SqlCommand("SELECT CANTIDAD FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_PEDIDO = @REGISTRO_PEDIDO AND RENGLON_PEDIDO = @RENGLON_PEDIDO", trs.Connection, trs)
         cmdCantidad.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmdCantidad.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmdCantidad.Parameters.AddWithValue("@REGISTRO", registro)
         cmdCantidad.Parameters.AddWithValue("@RENGLON", renglon)
         cmdCantidad.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         cmdCantidad.Parameters.AddWithValue("@RENGLON_PEDIDO", renglon_pedido)
         ' If the link row is missing, ExecuteScalar gives Nothing, which becomes 0 as a Decimal.
         ' The item total is then left as it was.
         cantidad_actual = cmdCantidad.ExecuteScalar
      End Using
      ' Mirrors APLICAR_IMPUTACION with a minus sign. For example, a stored CANTIDAD of 3 and an
      ' imputed total of 7 leave 4.
      Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_PEDIDOS_ITEMS SET CANTIDAD_IMPUTADO = CANTIDAD_IMPUTADO - @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro_pedido)
         cmd.Parameters.AddWithValue("@RENGLON", renglon_pedido)
         cmd.Parameters.AddWithValue("@CANTIDAD", cantidad_actual)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Runs on its own connection outside any caller transaction, reading the quantity of one link
   ''' found by invoice line and order line.
   ''' </summary>
   Shared Function SELECT_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16, ByVal registro_pedido As Integer, ByVal renglon_pedido As Int16) As Decimal
      Using cnsql As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnsql.Open()
         Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon & " AND REGISTRO_PEDIDO = " & registro_pedido & " AND RENGLON_PEDIDO = " & renglon_pedido, cnsql)
            Return cmd.ExecuteScalar
         End Using
      End Using
   End Function

   ''' <summary>
   ''' Totals the quantity linked to one invoice line across all its order lines. SUM over no rows
   ''' yields NULL, which is read as DBNull and returned as 0.
   ''' </summary>
   Shared Function SELECT_SUM_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16) As Decimal
      Using cnsql As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnsql.Open()
         Using cmd As New SqlClient.SqlCommand("SELECT SUM(CANTIDAD) FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon, cnsql)
            Dim DR_A As SqlClient.SqlDataReader
            DR_A = cmd.ExecuteReader
            If DR_A.Read Then
               If DR_A.Item(0) IsNot DBNull.Value Then
                  SELECT_SUM_CANTIDAD = DR_A.Item(0)
               Else
                  SELECT_SUM_CANTIDAD = 0
               End If
            Else
               SELECT_SUM_CANTIDAD = 0
            End If
            DR_A.Close()
         End Using
      End Using
   End Function

   ''' <summary>
   ''' True when at least one link matches the invoice line and order line. NUMERO_LOCAL_PEDIDO is
   ''' not part of the match.
   ''' </summary>
   Shared Function EXISTE(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16, ByVal registro_pedido As Integer, ByVal renglon_pedido As Int16) As Boolean
      Using cnsql As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnsql.Open()
         Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon & " AND REGISTRO_PEDIDO = " & registro_pedido & " AND RENGLON_PEDIDO = " & renglon_pedido, cnsql)
            If CInt(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using
      End Using
   End Function

   ''' <summary>
   ''' True when the order has any link at all, on any invoice or line, whether or not the invoice
   ''' is annulled.
   ''' </summary>
   Shared Function [EXISTE](ByVal registro_pedido As Integer) As Boolean
      Using cnsql As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnsql.Open()
         Using cmd As New SqlClient.SqlCommand("
         SELECT COUNT(*) 
         FROM VENTAS_FACTURAS_PEDIDOS 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND
         REGISTRO_PEDIDO = @REGISTRO_PEDIDO", cnsql)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
            If CInt(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using
      End Using
   End Function

   ''' <summary>
   ''' Counts the links of a whole invoice, over all its lines and orders.
   ''' </summary>
   Shared Function SELECT_COUNT(ByVal numero_local As Byte, ByVal registro As Integer) As Integer
      Using cnsql As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnsql.Open()
         Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, cnsql)
            Return cmd.ExecuteScalar
         End Using
      End Using
   End Function

   ''' <summary>
   ''' Counts the links that point at an order. With incluir_registros_facturas_anulados set to
   ''' True, every link is counted. With False, links are joined to their invoice and only those
   ''' with ANULADO = 0 are counted.
   ''' </summary>
   Shared Function SELECT_COUNT_REGISTRO_PEDIDO(ByVal registro_pedido As Integer, ByVal incluir_registros_facturas_anulados As Boolean) As Long

      If incluir_registros_facturas_anulados = True Then
         'es el codigo original que habia antes de vuelta de tuerca al hecho de hacer pedidos multiples en una misma factura
         Using cnsql As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnsql.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO_PEDIDO = " & registro_pedido, cnsql)
               Dim DR_A As SqlClient.SqlDataReader
               DR_A = cmd.ExecuteReader
               ' COUNT(*) always returns exactly one row, so this Read succeeds without a check.
               DR_A.Read()
               Dim VALOR_DEVUELTO As Long = DR_A.Item(0)
               DR_A.Close()
               Return VALOR_DEVUELTO
            End Using
         End Using
      Else
         'es el codigo modificado para que no devuelva las imputaciones del pedido en facturas anuladas
         Using cnsql As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnsql.Open()
            Using cmd As New SqlClient.SqlCommand(
            "SELECT COUNT(*) FROM VENTAS_FACTURAS_PEDIDOS INNER JOIN VENTAS_FACTURAS ON VENTAS_FACTURAS.REGISTRO_CUIT = VENTAS_FACTURAS_PEDIDOS.REGISTRO_CUIT AND VENTAS_FACTURAS.NUMERO_LOCAL = VENTAS_FACTURAS_PEDIDOS.NUMERO_LOCAL AND VENTAS_FACTURAS.REGISTRO = VENTAS_FACTURAS_PEDIDOS.REGISTRO WHERE VENTAS_FACTURAS.ANULADO = 0 AND VENTAS_FACTURAS_PEDIDOS.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND VENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDO = " & registro_pedido, cnsql)
               Dim DR_A As SqlClient.SqlDataReader
               DR_A = cmd.ExecuteReader
               DR_A.Read()
               Dim VALOR_DEVUELTO As Long = DR_A.Item(0)
               DR_A.Close()
               Return VALOR_DEVUELTO
            End Using
         End Using
      End If

   End Function

   ''' <summary>
   ''' Copies the queued links into the table under the new invoice registro and returns that registro.
   ''' </summary>
   Shared Function INSERT_FROM_COLA(ByVal trs As SqlClient.SqlTransaction, ByVal registro_cola As Integer, ByVal registro As Integer) As Integer
      Dim DT_A As New DataTable
      ' Queue rows are selected by mDB.P_NUMERO_LOCAL and the queue registro, reading within trs.
      Using DA As New SqlClient.SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
         DA.SelectCommand.Transaction = trs
         DA.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         DA.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
         DA.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
         DA.Fill(DT_A)
      End Using

      ' The first three queue columns are taken to be REGISTRO_CUIT, NUMERO_LOCAL and REGISTRO,
      ' and are replaced by current values. Every later column is copied under the same name, so
      ' those names must exist in VENTAS_FACTURAS_PEDIDOS. For example, queue columns ending in
      ' RENGLON and CANTIDAD give "REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO,RENGLON,CANTIDAD,".
      Dim SQL_COLUMNAS As String = "REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO,"
      For i As Integer = 3 To DT_A.Columns.Count - 1
         'de la columna 4 en adelante se agrega el codigo y las restantes
         SQL_COLUMNAS = SQL_COLUMNAS & DT_A.Columns(i).ColumnName & ","
      Next
      Dim SQL_PARAMETROS As String = "@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO,"
      For i As Integer = 3 To DT_A.Columns.Count - 1
         'de la columna 4 en adelante se agrega el codigo y las restantes
         SQL_PARAMETROS = SQL_PARAMETROS & "@" & DT_A.Columns(i).ColumnName & ","
      Next
      ' Drops the trailing comma left by the loops. Fill sets up the columns even when no rows
      ' match, so the statement is always well formed.
      SQL_COLUMNAS = SQL_COLUMNAS.Substring(0, SQL_COLUMNAS.Length - 1)
      SQL_PARAMETROS = SQL_PARAMETROS.Substring(0, SQL_PARAMETROS.Length - 1)

      Dim SQL As String = "INSERT INTO VENTAS_FACTURAS_PEDIDOS (" & SQL_COLUMNAS & ") VALUES (" & SQL_PARAMETROS & ")"

      ' Rows are copied straight in, without APLICAR_IMPUTACION, so CANTIDAD_IMPUTADO is not
      ' changed by this method.
      Using CMD As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
         ' Every queued row is copied. When the queue has no rows for registro_cola, nothing is
         ' inserted.
         For Each FILA As DataRow In DT_A.Rows
            ' The command is reused for every row, so the previous row's parameters are cleared;
            ' otherwise the names would be added twice.
            CMD.Parameters.Clear()
            CMD.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            CMD.Parameters.AddWithValue("NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            ' The queue's own registro is replaced by the invoice registro, so all copied rows
            ' belong to the new invoice.
            CMD.Parameters.AddWithValue("REGISTRO", registro)
            For i As Integer = 3 To DT_A.Columns.Count - 1
               'de la columna 4 en adelante se agrega el codigo y las restantes
               CMD.Parameters.AddWithValue("@" & DT_A.Columns(i).ColumnName, FILA(i))
            Next
            CMD.ExecuteNonQuery()
         Next
      End Using
      ' Returns the registro it was given, unchanged, whether or not any rows were copied.
      Return registro
   End Function

End Class
