' Keeps the link table between invoice lines and order lines, recording how much of each order
' line an invoice line covers, and keeps VENTAS_PEDIDOS_ITEMS.CANTIDAD_IMPUTADO in step with it.
' The writing methods take the caller's SqlTransaction and run every statement on its connection,
' so a link row and the matching change to the order item commit or roll back together. INSERT
' adds a link and then adds its quantity to the order line. UPDATE_CANTIDAD subtracts the stored
' quantity through REVERTIR_IMPUTACION, rewrites the row and then adds the new quantity; both
' methods skip the imputation when the invoice or the order is marked annulled. The read methods
' open their own connection from CADENA_CONEXION_SQLSERVER and are not enlisted in any caller's
' transaction.
Imports System.Data.SqlClient

Public Class oCOLA_VENTAS_FACTURAS_PEDIDOS

   ''' <summary>
   ''' Creates the table inside the caller's transaction. The key spans both sides of the link, so
   ''' one invoice line can point at several order lines and one order line can be reached from
   ''' several invoice lines. RENGLON and RENGLON_PEDIDO carry no NOT NULL, but SQL Server makes
   ''' primary key columns NOT NULL when their nullability is not stated.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
      Dim Sql As String

      Sql = "
      CREATE TABLE COLA_VENTAS_FACTURAS_PEDIDOS (
      REGISTRO_CUIT INTEGER NOT NULL, 
      NUMERO_LOCAL INTEGER NOT NULL, 
      REGISTRO INTEGER NOT NULL, 
      RENGLON SMALLINT, 
      NUMERO_LOCAL_PEDIDO INTEGER NOT NULL, 
      REGISTRO_PEDIDO INTEGER NOT NULL, 
      RENGLON_PEDIDO INTEGER, 
      CANTIDAD FLOAT, 
      CONSTRAINT PK_COLA_VENTAS_FACTURAS_PEDIDOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_PEDIDO, REGISTRO_PEDIDO, RENGLON_PEDIDO))"

      Using SqlComm As New SqlCommand(Sql, trs.Connection, trs)
         SqlComm.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' The row is written first and the annulment flags are read afterwards, all on trs. The
   ''' quantity is added to the order line only when neither document is annulled, so links to
   ''' annulled documents are stored but do not count toward CANTIDAD_IMPUTADO. numero_local_pedido
   ''' is stored, but it is not used when reading the order's flag or updating the order item.
   ''' </summary>
   Public Shared Sub INSERT(trs As SqlTransaction, numero_local As Byte, registro As Integer, renglon As Short, numero_local_pedido As Byte, registro_pedido As Integer, renglon_pedido As Short, cantidad As Decimal)
      Dim Sql As String
      Dim anulado_factura As Boolean
      Dim anulado_pedido As Boolean

      Sql = "INSERT INTO COLA_VENTAS_FACTURAS_PEDIDOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_PEDIDO, REGISTRO_PEDIDO, RENGLON_PEDIDO, CANTIDAD) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @NUMERO_LOCAL_PEDIDO, @REGISTRO_PEDIDO, @RENGLON_PEDIDO, @CANTIDAD)"
      Using SqlComm As New SqlCommand(Sql, trs.Connection, trs)
         SqlComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         SqlComm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         SqlComm.Parameters.AddWithValue("@REGISTRO", registro)
         SqlComm.Parameters.AddWithValue("@RENGLON", renglon)
         SqlComm.Parameters.AddWithValue("@NUMERO_LOCAL_PEDIDO", numero_local_pedido)
         SqlComm.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         SqlComm.Parameters.AddWithValue("@RENGLON_PEDIDO", renglon_pedido)
         SqlComm.Parameters.AddWithValue("@CANTIDAD", cantidad)
         SqlComm.ExecuteNonQuery()
      End Using

      Using SqlComm As New SqlCommand("SELECT ANULADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO =  " & registro, trs.Connection, trs)
         ' ExecuteScalar returns Nothing when no invoice matches, and that converts to False, so a
         ' missing invoice is treated as not annulled.
         If SqlComm.ExecuteScalar Then
            anulado_factura = True
         Else
            anulado_factura = False
         End If
      End Using
      ' The order is looked up by REGISTRO_PEDIDO alone, without NUMERO_LOCAL_PEDIDO.
      Using SqlComm As New SqlCommand("SELECT ANULADO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO =  " & registro_pedido, trs.Connection, trs)
         If SqlComm.ExecuteScalar Then
            anulado_pedido = True
         Else
            anulado_pedido = False
         End If
      End Using

      ' Example: an order line with CANTIDAD_IMPUTADO 10 and a new link of 4 ends at 14; if either
      ' flag is set it stays at 10.
      If Not (anulado_factura Or anulado_pedido) Then
         APLICAR_IMPUTACION(trs, registro_pedido, renglon_pedido, cantidad)
      End If
   End Sub
   ''' <summary>
   ''' Removes only the link row and leaves VENTAS_PEDIDOS_ITEMS unchanged. REVERTIR_IMPUTACION
   ''' reads the quantity from this row, so it has to run before this delete if the imputed amount
   ''' is to be taken back. The match omits NUMERO_LOCAL_PEDIDO, so every row that differs only in
   ''' that column is removed.
   ''' </summary>
   Public Shared Sub DELETE(trs As SqlTransaction, numero_local As Byte, registro As Integer, renglon As Short, registro_pedido As Integer, renglon_pedido As Short)
      Dim Sql As String

      Sql = "DELETE COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_PEDIDO = @REGISTRO_PEDIDO AND RENGLON_PEDIDO = @RENGLON_PEDIDO"
      Using SqlComm As New SqlCommand(Sql, trs.Connection, trs)
         SqlComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         SqlComm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         SqlComm.Parameters.AddWithValue("@REGISTRO", registro)
         SqlComm.Parameters.AddWithValue("@RENGLON", renglon)
         SqlComm.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         SqlComm.Parameters.AddWithValue("@RENGLON_PEDIDO", renglon_pedido)
         SqlComm.ExecuteNonQuery()
      End Using
   End Sub
   ''' <summary>
   ''' Order matters here. The revert reads the old CANTIDAD still in the row, so it must come
   ''' before the UPDATE, and the apply must come after it. Example: with a stored 5, a new 8 and
   ''' CANTIDAD_IMPUTADO at 20, the total becomes 15 and then 23, a net change of +3. The flags are
   ''' read once and used for both steps, so the order item is either changed twice or not at all.
   ''' </summary>
   Public Shared Sub UPDATE_CANTIDAD(trs As SqlTransaction, numero_local As Byte, registro As Integer, renglon As Short, registro_pedido As Integer, renglon_pedido As Short, cantidad As Decimal)
      Dim anulado_factura As Boolean
      Dim anulado_pedido As Boolean
      Dim Sql As String

      Using SqlComm As New SqlCommand("SELECT ANULADO FROM VENTAS_FACTURAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO =  " & registro, trs.Connection, trs)
         If SqlComm.ExecuteScalar Then
            anulado_factura = True
         Else
            anulado_factura = False
         End If
      End Using
      Using SqlComm As New SqlCommand("SELECT ANULADO FROM VENTAS_PEDIDOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO =  " & registro_pedido, trs.Connection, trs)
         If SqlComm.ExecuteScalar Then
            anulado_pedido = True
         Else
            anulado_pedido = False
         End If
      End Using

      If Not (anulado_factura Or anulado_pedido) Then
         REVERTIR_IMPUTACION(trs, numero_local, registro, renglon, registro_pedido, renglon_pedido)
      End If

      Sql = "UPDATE COLA_VENTAS_FACTURAS_PEDIDOS SET CANTIDAD = @CANTIDAD WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_PEDIDO = @REGISTRO_PEDIDO AND RENGLON_PEDIDO = @RENGLON_PEDIDO"
      Using SqlComm As New SqlCommand(Sql, trs.Connection, trs)
         SqlComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         SqlComm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         SqlComm.Parameters.AddWithValue("@REGISTRO", registro)
         SqlComm.Parameters.AddWithValue("@RENGLON", renglon)
         SqlComm.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         SqlComm.Parameters.AddWithValue("@RENGLON_PEDIDO", renglon_pedido)
         SqlComm.Parameters.AddWithValue("@CANTIDAD", cantidad)
         SqlComm.ExecuteNonQuery()
      End Using

      If Not (anulado_factura Or anulado_pedido) Then
         APLICAR_IMPUTACION(trs, registro_pedido, renglon_pedido, cantidad)
      End If
   End Sub
   ''' <summary>
   ''' Adds cantidad to the order line's running imputed total; a negative cantidad lowers it. It
   ''' does no annulment check of its own, so callers decide when it runs. If no order item matches,
   ''' nothing changes and no error is raised.
   ''' </summary>
   Public Shared Sub APLICAR_IMPUTACION(trs As SqlTransaction, registro_pedido As Integer, renglon_pedido As Short, cantidad As Decimal)
      Using SqlComm As New SqlCommand("UPDATE VENTAS_PEDIDOS_ITEMS SET CANTIDAD_IMPUTADO = CANTIDAD_IMPUTADO + @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
         SqlComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         SqlComm.Parameters.AddWithValue("@REGISTRO", registro_pedido)
         SqlComm.Parameters.AddWithValue("@RENGLON", renglon_pedido)
         SqlComm.Parameters.AddWithValue("@CANTIDAD", cantidad)
         SqlComm.ExecuteNonQuery()
      End Using
   End Sub
   ''' <summary>
   ''' Subtracts the quantity stored on the given link row from the order line. It is the inverse of
   ''' APLICAR_IMPUTACION for that same amount, as long as the stored quantity has not changed in
   ''' between.
   ''' </summary>
   Public Shared Sub REVERTIR_IMPUTACION(trs As SqlTransaction, numero_local As Byte, registro As Integer, renglon As Short, registro_pedido As Integer, renglon_pedido As Short)
      Dim cantidad As Decimal

      ' The stored quantity is read through trs, so changes made earlier in the same transaction are seen.
      Using SqlComm As New SqlCommand("SELECT CANTIDAD FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND REGISTRO_PEDIDO = @REGISTRO_PEDIDO AND RENGLON_PEDIDO = @RENGLON_PEDIDO", trs.Connection, trs)
         SqlComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         SqlComm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         SqlComm.Parameters.AddWithValue("@REGISTRO", registro)
         SqlComm.Parameters.AddWithValue("@RENGLON", renglon)
         SqlComm.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         SqlComm.Parameters.AddWithValue("@RENGLON_PEDIDO", renglon_pedido)
         ' If the link row does not exist, ExecuteScalar gives Nothing, which becomes 0 as a
         ' Decimal, and the following update subtracts nothing.
         cantidad = SqlComm.ExecuteScalar
      End Using
      Using SqlComm As New SqlCommand("UPDATE VENTAS_PEDIDOS_ITEMS SET CANTIDAD_IMPUTADO = CANTIDAD_IMPUTADO - @CANTIDAD WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON", trs.Connection, trs)
         SqlComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         SqlComm.Parameters.AddWithValue("@REGISTRO", registro_pedido)
         SqlComm.Parameters.AddWithValue("@RENGLON", renglon_pedido)
         SqlComm.Parameters.AddWithValue("@CANTIDAD", cantidad)
         SqlComm.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Returns the stored quantity of one link, or 0 when the row is missing, since Nothing converts
   ''' to 0 as a Decimal. The FLOAT column comes back as Double and is converted to Decimal on
   ''' return.
   ''' </summary>
   Public Shared Function SELECT_CANTIDAD(numero_local As Byte, registro As Integer, renglon As Short, registro_pedido As Integer, renglon_pedido As Short) As Decimal
      Using SqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
         SqlConn.Open()
         Using SqlComm As New SqlCommand("SELECT CANTIDAD FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon & " AND REGISTRO_PEDIDO = " & registro_pedido & " AND RENGLON_PEDIDO = " & renglon_pedido, SqlConn)
            Return SqlComm.ExecuteScalar
         End Using
      End Using
   End Function
   ''' <summary>
   ''' SUM without GROUP BY yields one row, which is NULL when the invoice line has no links. In
   ''' that case the result is Nothing, which the caller sees as 0. Example: links of 3 and 2.5 give
   ''' 5.5.
   ''' </summary>
   Public Shared Function SELECT_SUM_CANTIDAD(numero_local As Byte, registro As Integer, renglon As Short) As Decimal
      Dim SqlDr As SqlDataReader

      Using SqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
         SqlConn.Open()
         Using SqlComm As New SqlCommand("SELECT SUM(CANTIDAD) FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon, SqlConn)
            SqlDr = SqlComm.ExecuteReader
            If SqlDr.Read Then
               If SqlDr(0) IsNot DBNull.Value Then
                  SELECT_SUM_CANTIDAD = SqlDr(0)
               Else
                  SELECT_SUM_CANTIDAD = Nothing
               End If
            Else
               SELECT_SUM_CANTIDAD = Nothing
            End If
            SqlDr.Close()
         End Using
      End Using
   End Function
   ''' <summary>
   ''' Returns True when the exact link exists, matched on every key column except
   ''' NUMERO_LOCAL_PEDIDO.
   ''' </summary>
   Public Shared Function EXISTE(numero_local As Byte, registro As Integer, renglon As Short, registro_pedido As Integer, renglon_pedido As Short) As Boolean
      Using SqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
         SqlConn.Open()
         Using SqlComm As New SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon & " AND REGISTRO_PEDIDO = " & registro_pedido & " AND RENGLON_PEDIDO = " & renglon_pedido, SqlConn)
            If CInt(SqlComm.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using
      End Using
   End Function

   ''' <summary>
   ''' Returns True when any invoice line is linked to the order, whether or not that invoice is
   ''' annulled.
   ''' </summary>
   Public Shared Function EXISTE(registro_pedido As Integer) As Boolean
      Using SqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
         SqlConn.Open()
         Using SqlComm As New SqlCommand("
         SELECT COUNT(*) 
         FROM COLA_VENTAS_FACTURAS_PEDIDOS 
         WHERE 
         REGISTRO_CUIT = @REGISTRO_CUIT AND
         REGISTRO_PEDIDO = @REGISTRO_PEDIDO", SqlConn)
            SqlComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            SqlComm.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
            If CInt(SqlComm.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using
      End Using
   End Function
   ''' <summary>
   ''' Counts the links for the whole invoice across all of its lines. COUNT(*) is never NULL, so an
   ''' invoice with no links gives 0.
   ''' </summary>
   Public Shared Function SELECT_COUNT(numero_local As Byte, registro As Integer) As Integer
      Using SqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
         SqlConn.Open()
         Using SqlComm As New SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, SqlConn)
            Return SqlComm.ExecuteScalar
         End Using
      End Using
   End Function
   ''' <summary>
   ''' With the flag set, every link to the order is counted. Otherwise the join keeps only links
   ''' whose invoice exists with ANULADO = 0, so links to annulled invoices, or to invoices missing
   ''' from VENTAS_FACTURAS, are left out. Example: three links, one of them on an annulled invoice,
   ''' give 3 with the flag set and 2 without it.
   ''' </summary>
   Public Shared Function SELECT_COUNT_REGISTRO_PEDIDO(registro_pedido As Integer, incluir_registros_facturas_anulados As Boolean) As Long
      Dim SqlDr As SqlDataReader

      If incluir_registros_facturas_anulados Then
         Using SqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            SqlConn.Open()
            Using SqlComm As New SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND REGISTRO_PEDIDO = " & registro_pedido, SqlConn)
               SqlDr = SqlComm.ExecuteReader
               ' COUNT(*) always returns exactly one row, so the result of Read is not checked.
               SqlDr.Read()
               SELECT_COUNT_REGISTRO_PEDIDO = SqlDr.Item(0)
               SqlDr.Close()
            End Using
         End Using
      Else
         Using SqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER)
            SqlConn.Open()
            Using SqlComm As New SqlCommand("SELECT COUNT(*) FROM COLA_VENTAS_FACTURAS_PEDIDOS INNER JOIN VENTAS_FACTURAS ON VENTAS_FACTURAS.REGISTRO_CUIT = COLA_VENTAS_FACTURAS_PEDIDOS.REGISTRO_CUIT AND VENTAS_FACTURAS.NUMERO_LOCAL = COLA_VENTAS_FACTURAS_PEDIDOS.NUMERO_LOCAL AND VENTAS_FACTURAS.REGISTRO = COLA_VENTAS_FACTURAS_PEDIDOS.REGISTRO WHERE VENTAS_FACTURAS.ANULADO = 0 AND COLA_VENTAS_FACTURAS_PEDIDOS.REGISTRO_CUIT = " & REGISTRO_CUIT & " AND COLA_VENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDO = " & registro_pedido, SqlConn)
               SqlDr = SqlComm.ExecuteReader
               SqlDr.Read()
               SELECT_COUNT_REGISTRO_PEDIDO = SqlDr.Item(0)
               SqlDr.Close()
            End Using
         End Using
      End If
   End Function

End Class
