''' <summary>
''' Stores, for each line of a draft sales invoice, which order lines it draws from and how much
''' quantity it takes from each, under the current company in mDB.REGISTRO_CUIT. CREATE builds the
''' table, INSERT adds one link row and DELETE clears all links of one draft. All three run on the
''' caller's transaction, so their work commits or rolls back with the rest of that transaction.
''' </summary>
Public Class oBORRADOR_VENTAS_FACTURAS_PEDIDOS

   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
      ' RENGLON and RENGLON_PEDIDO carry no NOT NULL, but SQL Server makes primary key columns NOT
      ' NULL, so neither can be null. One draft line can link to many order lines, and each row is
      ' unique on the full seven-column key.
      Dim sSQL As String =
      "
      CREATE TABLE 
      BORRADOR_VENTAS_FACTURAS_PEDIDOS (
      REGISTRO_CUIT INTEGER NOT NULL, 
      NUMERO_LOCAL INTEGER NOT NULL, 
      REGISTRO INTEGER NOT NULL, 
      RENGLON SMALLINT, 
      NUMERO_LOCAL_PEDIDO TINYINT NOT NULL, 
      REGISTRO_PEDIDO INTEGER NOT NULL, 
      RENGLON_PEDIDO INTEGER, 
      CANTIDAD FLOAT, 
      CONSTRAINT PK_BORRADOR_VENTAS_FACTURAS_PEDIDOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_PEDIDO, REGISTRO_PEDIDO, RENGLON_PEDIDO))
      "
      Using CMD As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         CMD.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Inserting the same draft line and order line pair twice breaks the primary key and throws.
   ''' The cantidad Decimal is stored in a FLOAT column.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction,
                             ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short,
                             ByVal numero_local_pedido As Byte, ByVal registro_pedido As Integer, ByVal renglon_pedido As Short, ByVal cantidad As Decimal)
      Dim sSQL As String =
      "
      INSERT INTO BORRADOR_VENTAS_FACTURAS_PEDIDOS 
      (
      REGISTRO_CUIT, 
      NUMERO_LOCAL, 
      REGISTRO, 
      RENGLON, 
      NUMERO_LOCAL_PEDIDO, 
      REGISTRO_PEDIDO, 
      RENGLON_PEDIDO, 
      CANTIDAD
      ) 
      VALUES 
      (
      @REGISTRO_CUIT, 
      @NUMERO_LOCAL, 
      @REGISTRO, 
      @RENGLON, 
      @NUMERO_LOCAL_PEDIDO, 
      @REGISTRO_PEDIDO, 
      @RENGLON_PEDIDO, 
      @CANTIDAD
      )
      "
      Using CMD As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         CMD.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         CMD.Parameters.AddWithValue("@REGISTRO", registro)
         CMD.Parameters.AddWithValue("@RENGLON", renglon)
         CMD.Parameters.AddWithValue("@NUMERO_LOCAL_PEDIDO", numero_local_pedido)
         CMD.Parameters.AddWithValue("@REGISTRO_PEDIDO", registro_pedido)
         CMD.Parameters.AddWithValue("@RENGLON_PEDIDO", renglon_pedido)
         CMD.Parameters.AddWithValue("@CANTIDAD", cantidad)
         CMD.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Removes every link of draft registro in the current company, whatever its NUMERO_LOCAL or
   ''' line, so deleting and then inserting again rewrites a draft's links.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
      Using CMD As New SqlClient.SqlCommand("DELETE FROM BORRADOR_VENTAS_FACTURAS_PEDIDOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         CMD.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         CMD.Parameters.AddWithValue("@REGISTRO", registro)
         CMD.ExecuteNonQuery()
      End Using
   End Sub

End Class
