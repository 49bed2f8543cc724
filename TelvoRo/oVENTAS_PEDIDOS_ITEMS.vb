' Stores and reads the line items of sales orders in VENTAS_PEDIDOS_ITEMS, where each line is
' identified by REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO and RENGLON. CREATE, INSERT, DELETE and
' UPDATE_CODIGO_ITEM run on the caller's transaction, so their changes commit or roll back with
' the caller's other work. The SELECT_ITEMS_* readers and UPDATE_CANTIDAD_ANULADO open a new
' connection on every call. No method takes REGISTRO_CUIT as an argument: each one uses the
' REGISTRO_CUIT value in scope, so every data statement except the SQL default is limited to that
' one value. To rewrite an order's lines, call DELETE and then INSERT in the same transaction.
Imports System.Data.SqlClient

Public Class oVENTAS_PEDIDOS_ITEMS

   ''' <summary>
   ''' The property is Shared and settable, so a change made by any caller is seen by all callers;
   ''' its default selects every column of every row, without filtering by REGISTRO_CUIT.
   ''' </summary>
   Public Shared Property SQL As String = "SELECT * FROM VENTAS_PEDIDOS_ITEMS"

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      ' The key spans REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO and RENGLON, so SQL Server makes those
      ' four columns NOT NULL and each RENGLON can appear only once per order. Quantities are
      ' FLOAT and amounts are MONEY, so quantity reads come back as Double.
      Dim sSQL As String =
      "
      CREATE TABLE VENTAS_PEDIDOS_ITEMS ( 
      REGISTRO_CUIT INTEGER NOT NULL,  
      NUMERO_LOCAL TINYINT,  
      REGISTRO INTEGER NOT NULL,  
      RENGLON SMALLINT,  
      CODIGO NVARCHAR(12),  
      DESCRIPCION NVARCHAR(512),  
      DETALLES NVARCHAR(MAX), 
      TIPO_UNIDAD_MEDIDA SMALLINT,  
      UNIDAD_MEDIDA NVARCHAR(30),  
      CANTIDAD FLOAT,  
      PRECIO MONEY,  
      PRECIO_NETO MONEY,  
      PRECIO_TABLA_ITEMS MONEY,  
      PORCENTAJE_BONIFICACION REAL,  
      TIPO_PORCENTAJE_IVA TINYINT,  
      PORCENTAJE_IVA REAL,  
      PORCENTAJE_IMPUESTO_INTERNO REAL,  
      IMPUESTO_INTERNO_FIJO REAL,  
      IMPUESTO_ICLYGN REAL,  
      IMPUESTO_TH REAL,  
      IMPORTE_BONIFICACION MONEY,  
      IMPORTE_DESCUENTO MONEY,  
      IMPORTE_GRAVADO MONEY,  
      IMPORTE_EXENTO MONEY,  
      IMPORTE_NO_GRAVADO MONEY,  
      IMPORTE_IVA MONEY,  
      IMPORTE_IMPUESTOS_INTERNOS MONEY,  
      IMPORTE_IMPUESTO_ICLYGN MONEY,  
      IMPORTE_IMPUESTO_TH MONEY,  
      IMPORTE_TOTAL MONEY,  
      CANTIDAD_IMPUTADO FLOAT, 
      CANTIDAD_ANULADO FLOAT, 
      OBSERVACIONES NVARCHAR(255), 
      CODIGO_ACTIVIDAD NVARCHAR(10),  
      TIPO_ITEM_STOCK NVARCHAR(50),  
      CONSTRAINT PK_VENTAS_PEDIDOS_ITEMS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON))"


      Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dsVENTAS_PEDIDOS As DataSetVENTAS_PEDIDOS)

      ' The column list leaves out OBSERVACIONES, so inserted lines start with NULL there until
      ' UPDATE_CANTIDAD_ANULADO writes it.
      Dim sSQL As String =
         "INSERT INTO VENTAS_PEDIDOS_ITEMS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, CODIGO, DESCRIPCION, DETALLES, TIPO_UNIDAD_MEDIDA, UNIDAD_MEDIDA, CANTIDAD, PRECIO, PRECIO_NETO, PRECIO_TABLA_ITEMS, PORCENTAJE_BONIFICACION, TIPO_PORCENTAJE_IVA, PORCENTAJE_IVA, PORCENTAJE_IMPUESTO_INTERNO, IMPUESTO_INTERNO_FIJO, IMPUESTO_ICLYGN, IMPUESTO_TH, IMPORTE_BONIFICACION, IMPORTE_DESCUENTO, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_TOTAL, CANTIDAD_IMPUTADO, CANTIDAD_ANULADO, CODIGO_ACTIVIDAD,TIPO_ITEM_STOCK) " &
         "VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @CODIGO, @DESCRIPCION, @DETALLES, @TIPO_UNIDAD_MEDIDA, @UNIDAD_MEDIDA, @CANTIDAD, @PRECIO, @PRECIO_NETO, @PRECIO_TABLA_ITEMS, @PORCENTAJE_BONIFICACION, @TIPO_PORCENTAJE_IVA, @PORCENTAJE_IVA, @PORCENTAJE_IMPUESTO_INTERNO, @IMPUESTO_INTERNO_FIJO, @IMPUESTO_ICLYGN, @IMPUESTO_TH, @IMPORTE_BONIFICACION, @IMPORTE_DESCUENTO, @IMPORTE_GRAVADO, @IMPORTE_EXENTO, @IMPORTE_NO_GRAVADO, @IMPORTE_IVA, @IMPORTE_IMPUESTOS_INTERNOS, @IMPORTE_IMPUESTO_ICLYGN, @IMPORTE_IMPUESTO_TH, @IMPORTE_TOTAL,@CANTIDAD_IMPUTADO, @CANTIDAD_ANULADO, @CODIGO_ACTIVIDAD,@TIPO_ITEM_STOCK)"

      ' Each dataset row gets its own INSERT command. An order with three items sends three
      ' statements, all on trs, and an empty items table sends none. If any row fails, for example
      ' on a duplicate RENGLON, the exception propagates and the caller must decide whether to
      ' roll back the rows already written.
      For Each item In dsVENTAS_PEDIDOS.VENTAS_PEDIDOS_ITEMS
         Using cmd As New SqlCommand(sSQL, trs.Connection, trs)
            ' REGISTRO_CUIT comes from the value in scope, and NUMERO_LOCAL and REGISTRO come from
            ' the arguments, so every row is stored under one order key and only RENGLON varies
            ' from row to row.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", item.RENGLON)
            ' An empty code is stored as NULL rather than "". Such lines read back as "" through
            ' SELECT_ITEMS_CODIGO, and the equality test in UPDATE_CODIGO_ITEM never matches them.
            If item.CODIGO <> "" Then
               cmd.Parameters.AddWithValue("@CODIGO", item.CODIGO)
            Else
               cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION", item.DESCRIPCION)
            cmd.Parameters.AddWithValue("@DETALLES", item.DETALLES)
            cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", item.TIPO_UNIDAD_MEDIDA)
            cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", item.UNIDAD_MEDIDA)
            cmd.Parameters.AddWithValue("@CANTIDAD", item.CANTIDAD)
            cmd.Parameters.AddWithValue("@PRECIO", item.PRECIO)
            cmd.Parameters.AddWithValue("@PRECIO_NETO", item.PRECIO_NETO)
            cmd.Parameters.AddWithValue("@PRECIO_TABLA_ITEMS", item.PRECIO_TABLA_ITEMS)
            cmd.Parameters.AddWithValue("@PORCENTAJE_BONIFICACION", item.PORCENTAJE_BONIFICACION)
            cmd.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", item.TIPO_PORCENTAJE_IVA)
            cmd.Parameters.AddWithValue("@PORCENTAJE_IVA", item.PORCENTAJE_IVA)
            cmd.Parameters.AddWithValue("@PORCENTAJE_IMPUESTO_INTERNO", item.PORCENTAJE_IMPUESTO_INTERNO)
            cmd.Parameters.AddWithValue("@IMPUESTO_INTERNO_FIJO", item.IMPUESTO_INTERNO_FIJO)
            cmd.Parameters.AddWithValue("@IMPUESTO_ICLYGN", item.IMPUESTO_ICLYGN)
            cmd.Parameters.AddWithValue("@IMPUESTO_TH", item.IMPUESTO_TH)
            cmd.Parameters.AddWithValue("@IMPORTE_BONIFICACION", item.IMPORTE_BONIFICACION)
            cmd.Parameters.AddWithValue("@IMPORTE_DESCUENTO", item.IMPORTE_DESCUENTO)
            cmd.Parameters.AddWithValue("@IMPORTE_GRAVADO", item.IMPORTE_GRAVADO)
            cmd.Parameters.AddWithValue("@IMPORTE_EXENTO", item.IMPORTE_EXENTO)
            cmd.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", item.IMPORTE_NO_GRAVADO)
            cmd.Parameters.AddWithValue("@IMPORTE_IVA", item.IMPORTE_IVA)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", item.IMPORTE_IMPUESTOS_INTERNOS)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", item.IMPORTE_IMPUESTO_ICLYGN)
            cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", item.IMPORTE_IMPUESTO_TH)
            cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", item.IMPORTE_TOTAL)
            cmd.Parameters.AddWithValue("@CANTIDAD_IMPUTADO", item.CANTIDAD_IMPUTADO)
            cmd.Parameters.AddWithValue("@CANTIDAD_ANULADO", item.CANTIDAD_ANULADO)

            cmd.Parameters.AddWithValue("@CODIGO_ACTIVIDAD", item.CODIGO_ACTIVIDAD)
            cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", item.TIPO_ITEM_STOCK)

            cmd.ExecuteNonQuery()
         End Using
      Next

   End Sub

   ''' <summary>
   ''' Removes every line of one order, whatever its RENGLON. Calling it before INSERT for the same
   ''' order lets the items be rewritten without key collisions.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)


      ' The values are concatenated as numbers, so numero_local 2 and registro 150 give "... AND
      ' NUMERO_LOCAL = 2 AND REGISTRO = 150".
      Using cmd As New SqlCommand("DELETE FROM VENTAS_PEDIDOS_ITEMS " &
                                  "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT &
                                  " AND NUMERO_LOCAL = " & numero_local &
                                  " AND REGISTRO = " & registro, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Renames an item code on every order line of the current REGISTRO_CUIT, across all locals and
   ''' orders, inside trs. Lines whose CODIGO is NULL are left unchanged, because = never matches
   ''' NULL.
   ''' </summary>
   Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)

      Using cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS_ITEMS " &
                                  "SET CODIGO = @CODIGO_NUEVO " &
                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                  "AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
         cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)

         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Each SELECT_ITEMS_* reader fetches one column of one line by the full primary key and opens a
   ''' fresh connection per call. Reading several columns therefore costs one round trip per column,
   ''' and each read runs outside any caller's transaction.
   ''' </summary>
   Public Shared Function SELECT_ITEMS_CODIGO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String

      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         Using cmd As New SqlCommand("SELECT CODIGO FROM VENTAS_PEDIDOS_ITEMS " &
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " &
                                     "AND REGISTRO = @REGISTRO " &
                                     "AND RENGLON = @RENGLON", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' ExecuteScalar gives Nothing when the line does not exist, which makes ToString
            ' throw; a NULL CODIGO, stored by INSERT for empty codes, becomes "".
            Return cmd.ExecuteScalar().ToString()

         End Using
      End Using

   End Function

   Public Shared Function SELECT_ITEMS_DESCRIPCION(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String

      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         Using cmd As New SqlCommand("SELECT DESCRIPCION FROM VENTAS_PEDIDOS_ITEMS " &
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " &
                                     "AND REGISTRO = @REGISTRO " &
                                     "AND RENGLON = @RENGLON", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' Same outcomes for DESCRIPCION: a missing line throws, and a NULL value returns "".
            Return cmd.ExecuteScalar().ToString()

         End Using
      End Using

   End Function

   Public Shared Function SELECT_ITEMS_TIPO_UNIDAD_MEDIDA(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Short

      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         Using cmd As New SqlCommand("SELECT TIPO_UNIDAD_MEDIDA FROM VENTAS_PEDIDOS_ITEMS " &
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " &
                                     "AND REGISTRO = @REGISTRO " &
                                     "AND RENGLON = @RENGLON", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' The Object result is converted to Short on return. A missing line yields Nothing,
            ' which converts to 0; a NULL column yields DBNull, which throws InvalidCastException.
            Return cmd.ExecuteScalar()

         End Using
      End Using

   End Function

   Public Shared Function SELECT_ITEMS_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal

      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         Using cmd As New SqlCommand("SELECT CANTIDAD FROM VENTAS_PEDIDOS_ITEMS " &
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " &
                                     "AND REGISTRO = @REGISTRO " &
                                     "AND RENGLON = @RENGLON", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' CANTIDAD is FLOAT, so ExecuteScalar returns a Double that is converted to Decimal on
            ' return; 2.5 becomes 2.5D. A missing line gives 0, and a NULL value throws.
            Return cmd.ExecuteScalar()

         End Using
      End Using

   End Function

   Public Shared Function SELECT_ITEMS_CANTIDAD_IMPUTADO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal

      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         Using cmd As New SqlCommand("SELECT CANTIDAD_IMPUTADO FROM VENTAS_PEDIDOS_ITEMS " &
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " &
                                     "AND REGISTRO = @REGISTRO " &
                                     "AND RENGLON = @RENGLON", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' This uses the same Double-to-Decimal conversion, and has the same missing-line and
            ' NULL outcomes, as SELECT_ITEMS_CANTIDAD.
            Return cmd.ExecuteScalar()

         End Using
      End Using

   End Function

   Public Shared Function SELECT_ITEMS_CANTIDAD_ANULADO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As Decimal

      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         Using cmd As New SqlCommand("SELECT CANTIDAD_ANULADO FROM VENTAS_PEDIDOS_ITEMS " &
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " &
                                     "AND REGISTRO = @REGISTRO " &
                                     "AND RENGLON = @RENGLON", cn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' The conversion and the missing-line and NULL outcomes match the other quantity
            ' readers.
            Return cmd.ExecuteScalar()

         End Using
      End Using

   End Function

   ''' <summary>
   ''' Replaces CANTIDAD_ANULADO and OBSERVACIONES on one line rather than adding to them, so
   ''' cancelling 2 more units on a line already at 3 means passing 5. It opens its own connection
   ''' and transaction, so it commits independently of any work the caller has in progress.
   ''' </summary>
   Public Shared Sub UPDATE_CANTIDAD_ANULADO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal cantidad_anulado As Decimal, ByVal observaciones As String)

      Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cn.Open()
         ' The transaction covers a single UPDATE. If ExecuteNonQuery throws, Commit is skipped
         ' and disposing the connection rolls the transaction back. A key that matches no line
         ' updates nothing, yet still commits without error.
         Dim trs As SqlTransaction = cn.BeginTransaction
         Using cmd As New SqlCommand("UPDATE VENTAS_PEDIDOS_ITEMS " &
                                     "SET CANTIDAD_ANULADO = @CANTIDAD_ANULADO, " &
                                     "OBSERVACIONES = @OBSERVACIONES " &
                                     "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " &
                                     "AND NUMERO_LOCAL = @NUMERO_LOCAL " &
                                     "AND REGISTRO = @REGISTRO " &
                                     "AND RENGLON = @RENGLON", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@CANTIDAD_ANULADO", cantidad_anulado)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)

            cmd.ExecuteNonQuery()
         End Using
         trs.Commit()
      End Using

   End Sub

End Class
