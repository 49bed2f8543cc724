' Keeps, per REGISTRO_CUIT, a mapping between an internal sales item CODIGO and the item code a
' given supplier uses for it, one row per item and supplier. CREATE builds the table and a
' secondary index. The public INSERT takes a saved purchase invoice, looks up its supplier number
' and upserts every sales-item line that carries a supplier code, handing each line to the private
' INSERT or to UPDATE. The write methods run on the caller's SqlTransaction, while EXISTE,
' SELECT_CODIGO and SELECT_CODIGO_ITEM_PROVEEDOR each open their own connection and answer lookups
' in either direction.
Imports TelvoRo.mDB

Public Class oTABLA_ITEMS_VENTA_CODIGO_PROVEEDOR

   ''' <summary>
   ''' Both DDL statements run on trs.Connection inside trs, so a failure can be rolled back with
   ''' the rest of the caller's transaction. The primary key (REGISTRO_CUIT, CODIGO,
   ''' NUMERO_PROVEEDOR) allows one supplier code per internal item and supplier, and
   ''' CODIGO_ITEM_PROVEEDOR itself may be NULL.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

      '----------------------------------------------------------------------------------------
      ' Creamos la tabla de items 
      '----------------------------------------------------------------------------------------

      Dim sql = "CREATE TABLE TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR " &
               "(" &
               "REGISTRO_CUIT INTEGER NOT NULL, " &
               "CODIGO NVARCHAR(12) NOT NULL, " &
               "NUMERO_PROVEEDOR INTEGER NOT NULL, " &
               "CODIGO_ITEM_PROVEEDOR  NVARCHAR(20), " &
               "CONSTRAINT PK_TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR PRIMARY KEY (REGISTRO_CUIT, CODIGO, NUMERO_PROVEEDOR)" &
               ")"

      Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' Runs after the table exists, since it references it. This non-unique index covers the
      ' reverse direction, supplier number plus supplier code, used by the second EXISTE overload
      ' and SELECT_CODIGO; two internal codes of one supplier may therefore share a supplier code.
      Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR ON TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR (REGISTRO_CUIT, NUMERO_PROVEEDOR, CODIGO_ITEM_PROVEEDOR)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Upserts the supplier codes of one purchase invoice, identified by registro within the current
   ''' REGISTRO_CUIT. The invoice header must be readable through trs, because its supplier number
   ''' is read from COMPRAS_FACTURAS before any line is handled; the item codes come from the
   ''' in-memory dataset, not from the database.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal dsCOMPRAS_FACTURAS As DataSetCOMPRAS_FACTURAS)

      '----------------------------------------------------------------------------------------
      ' Leemos el numero del proveedor
      '----------------------------------------------------------------------------------------

      Dim numero_proveedor As Integer
      Dim drd As SqlClient.SqlDataReader

      Using cmd As New SqlClient.SqlCommand("SELECT NUMERO_PROVEEDOR FROM COMPRAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)

         drd = cmd.ExecuteReader()
         ' Integer.MinValue marks a NULL supplier number, and the block after the reader then
         ' skips every item line.
         If drd.Read Then
            If Not drd("NUMERO_PROVEEDOR") Is DBNull.Value Then
               numero_proveedor = drd("NUMERO_PROVEEDOR")
            Else
               numero_proveedor = Integer.MinValue
            End If
         End If
         ' Closed before the loop because SqlClient allows only one open reader per connection
         ' unless multiple active result sets are enabled, and every later command reuses
         ' trs.Connection.
         drd.Close()

      End Using

      '----------------------------------------------------------------------------------------
      ' Guardamos los codigos de item del proveedor
      '----------------------------------------------------------------------------------------

      If Not numero_proveedor = Integer.MinValue Then

         For Each dMOVIMIENTOS_ITEMS As DataSetCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ITEMSRow In dsCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ITEMS

            ' Lines of any other concept type are left out of the mapping, even when they hold a
            ' supplier code.
            If dMOVIMIENTOS_ITEMS.TIPO_CONCEPTO = mTiposGeneral.TiposConceptoCompraENUM.ItemVenta Then

               ' VB string comparison treats Nothing as equal to "", so a line whose supplier code
               ' is empty or Nothing is skipped and any existing mapping for that item stays
               ' unchanged.
               If dMOVIMIENTOS_ITEMS.CODIGO_ITEM_PROVEEDOR <> "" Then

                  Dim existe As Boolean

                  Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", trs.Connection, trs)
                     cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                     cmd.Parameters.AddWithValue("@CODIGO", dMOVIMIENTOS_ITEMS.CODIGO)
                     cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                     If CInt(cmd.ExecuteScalar) > 0 Then
                        existe = True
                     Else
                        existe = False
                     End If
                  End Using

                  ' Example: invoice supplier 45, line CODIGO "A100" with supplier code "X-9";
                  ' with no (REGISTRO_CUIT, "A100", 45) row a new one is inserted, otherwise its
                  ' supplier code is overwritten with "X-9". If the dataset holds two lines with
                  ' the same CODIGO, the later one wins.
                  If Not existe Then
                     INSERT(trs, dMOVIMIENTOS_ITEMS.CODIGO, numero_proveedor, dMOVIMIENTOS_ITEMS.CODIGO_ITEM_PROVEEDOR)
                  Else
                     UPDATE(trs, dMOVIMIENTOS_ITEMS.CODIGO, numero_proveedor, dMOVIMIENTOS_ITEMS.CODIGO_ITEM_PROVEEDOR)
                  End If
               End If

            End If

         Next

      End If

   End Sub

   ''' <summary>
   ''' Overload picked by its (trs, String, Integer, String) signature. It expects the key to be
   ''' absent, since a duplicate makes the primary key reject the insert with a SqlException.
   ''' </summary>
   Private Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal numero_proveedor As Integer, ByVal codigo_item_proveedor As String)

      '---------------------------------------------------------------------------------------
      ' Insertamos el item
      '---------------------------------------------------------------------------------------

      Dim sql As String = "INSERT INTO TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR " &
                         "(REGISTRO_CUIT, CODIGO, NUMERO_PROVEEDOR, CODIGO_ITEM_PROVEEDOR ) " &
                         "VALUES " &
                         "(@REGISTRO_CUIT, @CODIGO, @NUMERO_PROVEEDOR, @CODIGO_ITEM_PROVEEDOR )"
      Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO", codigo)
         cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
         cmd.Parameters.AddWithValue("@CODIGO_ITEM_PROVEEDOR ", codigo_item_proveedor)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Overwrites only the supplier code of an existing mapping; when no row matches the key,
   ''' ExecuteNonQuery affects zero rows and raises no error, so nothing is created.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal numero_proveedor As Integer, ByVal codigo_item_proveedor As String)

      '---------------------------------------------------------------------------------------
      ' Actualizamos
      '---------------------------------------------------------------------------------------

      Dim sql As String = "UPDATE TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR SET CODIGO_ITEM_PROVEEDOR  = @CODIGO_ITEM_PROVEEDOR  " &
                         "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR"

      Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO", codigo)
         cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
         cmd.Parameters.AddWithValue("@CODIGO_ITEM_PROVEEDOR ", codigo_item_proveedor)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Uses a fresh connection rather than a transaction and checks the full primary key; True means
   ''' the pair already has a row, even if its supplier code is NULL.
   ''' </summary>
   Public Shared Function EXISTE(ByVal codigo As String, ByVal numero_proveedor As Integer) As Boolean

      '----------------------------------------------------------------------------------------
      ' Comprobamos si existe el codigo
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)

            If CInt(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Reverse check by supplier number and supplier code, served by the secondary index. A NULL
   ''' CODIGO_ITEM_PROVEEDOR never matches the equality test, so rows without a supplier code are
   ''' not counted.
   ''' </summary>
   Public Shared Function EXISTE(ByVal numero_proveedor As Integer, ByVal codigo_item_proveedor As String) As Boolean

      '----------------------------------------------------------------------------------------
      ' Comprobamos si existe el codigo de item del proveedor
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR AND CODIGO_ITEM_PROVEEDOR = @CODIGO_ITEM_PROVEEDOR", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            cmd.Parameters.AddWithValue("@CODIGO_ITEM_PROVEEDOR", codigo_item_proveedor)

            If CInt(cmd.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Translates a supplier's item code back into the internal CODIGO; after the example in INSERT,
   ''' supplier 45 and "X-9" give "A100".
   ''' </summary>
   Public Shared Function SELECT_CODIGO(ByVal numero_proveedor As Integer, ByVal codigo_item_proveedor As String) As String

      '----------------------------------------------------------------------------------------
      ' Buscamos el codigo
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT CODIGO FROM TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR AND CODIGO_ITEM_PROVEEDOR = @CODIGO_ITEM_PROVEEDOR", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            cmd.Parameters.AddWithValue("@CODIGO_ITEM_PROVEEDOR", codigo_item_proveedor)

            ' ExecuteScalar returns the first column of the first row; with no ORDER BY, which
            ' CODIGO comes back when several share the supplier code is not fixed.
            Return cmd.ExecuteScalar.ToString

         End Using

      End Using

   End Function

   ''' <summary>
   ''' Forward lookup by the full primary key, so at most one row can match.
   ''' </summary>
   Public Shared Function SELECT_CODIGO_ITEM_PROVEEDOR(ByVal codigo As String, ByVal numero_proveedor As Integer) As String

      '----------------------------------------------------------------------------------------
      ' Buscamos el codigo de item proveedor
      '----------------------------------------------------------------------------------------

      Using cnx As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

         cnx.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT CODIGO_ITEM_PROVEEDOR FROM TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", cnx)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)

            ' A stored NULL comes back as DBNull.Value, whose ToString is an empty string.
            Return cmd.ExecuteScalar.ToString

         End Using

      End Using

   End Function

End Class
