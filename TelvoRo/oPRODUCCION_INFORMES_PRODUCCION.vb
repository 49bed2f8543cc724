''' <summary>
''' Keeps the production report headers in PRODUCCION_INFORMES_PRODUCCION and coordinates the rows
''' that depend on them: the item and raw material detail tables and a stock entry in
''' oASIENTOS_STOCK. INSERT and UPDATE take a transaction from the caller, write the header and hand
''' the typed dataset to the two detail classes. They then call INSERT_ASIENTOS_STOCK, which reads
''' all of that back through the same transaction to build the stock movement, so it has to run
''' last. UPDATE and DELETE first remove the stock entry and both detail tables. The data statements
''' filter by the shared REGISTRO_CUIT value, while the SELECT_ helpers and EXISTE open their own
''' connections.
''' </summary>
Public Class oPRODUCCION_INFORMES_PRODUCCION
   ''' <summary>
   ''' Returns every header column with no WHERE clause, so it includes the rows of every
   ''' REGISTRO_CUIT.
   ''' </summary>
   Public Shared ReadOnly Property SQL() As String
      Get
         Return "
         SELECT 
         PRODUCCION_INFORMES_PRODUCCION.* 
         FROM PRODUCCION_INFORMES_PRODUCCION"
      End Get
   End Property

   ''' <summary>
   ''' Runs the DDL inside the given transaction. The primary key is (REGISTRO_CUIT, REGISTRO), so
   ''' REGISTRO numbers are unique only within one REGISTRO_CUIT, which matches how INSERT numbers
   ''' them.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
      Dim SQL As String = "CREATE TABLE PRODUCCION_INFORMES_PRODUCCION (REGISTRO_CUIT INTEGER NOT NULL, REGISTRO INTEGER NOT NULL, FECHA DATETIME, NUMERO1 INT, NUMERO2 INT, OBSERVACIONES NVARCHAR(255), ANULADO BIT, BORRADO BIT, F_ALTA DATETIME, F_MODI DATETIME, F_BORR DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_PRODUCCION_INFORMES_PRODUCCION PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"

      Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' True when some header of the current REGISTRO_CUIT has both numbers equal to the arguments. A
   ''' row whose NUMERO1 or NUMERO2 is NULL never matches the equality test. It uses its own
   ''' connection and not any caller's transaction.
   ''' </summary>
   Public Shared Function EXISTE(ByVal numero1 As Integer, ByVal numero2 As Integer) As Boolean
      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM PRODUCCION_INFORMES_PRODUCCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO1 = @NUMERO1 AND NUMERO2 = @NUMERO2", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)

            ' COUNT(*) always yields exactly one row, so ExecuteScalar returns a number and never
            ' NULL.
            Dim resultado As Integer = cmd.ExecuteScalar
            If resultado > 0 Then
               Return True
            Else
               Return False
            End If
         End Using
      End Using
   End Function

   ''' <summary>
   ''' Creates a report and returns its new REGISTRO. The header, detail rows and stock entry are
   ''' all written through the caller's transaction, and the caller commits or rolls it back. The
   ''' stock entry is built last because it is read back from the rows written before it.
   ''' </summary>
   Public Shared Function INSERT(ByRef trs As SqlClient.SqlTransaction,
                                 ByVal fecha As Date,
                                 ByVal numero1 As Integer,
                                 ByVal numero2 As Integer,
                                 ByVal observaciones As String,
                                 ByVal ds As DataSetPRODUCCION_INFORMES_PRODUCCION) As Integer

      Dim registro As Integer
      ' The next number is MAX(REGISTRO) + 1 for this REGISTRO_CUIT, so 41 becomes 42. UPDLOCK
      ' with HOLDLOCK keeps the range locked until the transaction ends, so a concurrent INSERT
      ' waits here instead of reading the same maximum and clashing on the primary key.
      Using cmd As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM PRODUCCION_INFORMES_PRODUCCION WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
         If dr.Read Then
            ' MAX over no rows returns one NULL row, so the first report of a REGISTRO_CUIT gets
            ' 1.
            If Not IsDBNull(dr.Item(0)) Then
               registro = CInt(dr.Item(0)) + 1
            Else
               registro = 1
            End If
         Else
            registro = 1
         End If
         dr.Close()
      End Using

      Using cmd As New SqlClient.SqlCommand("INSERT INTO PRODUCCION_INFORMES_PRODUCCION (REGISTRO_CUIT, REGISTRO, FECHA, NUMERO1, NUMERO2, OBSERVACIONES, ANULADO, BORRADO, F_ALTA, USUARIO ) VALUES (@REGISTRO_CUIT, @REGISTRO, @FECHA, @NUMERO1, @NUMERO2, @OBSERVACIONES, @ANULADO, @BORRADO, @F_ALTA, @USUARIO )", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@FECHA", fecha)
                     ' A numero1 equal to Short.MinValue is stored as NULL, and so is a numero2
                     ' equal to Integer.MinValue. INSERT_ASIENTOS_STOCK maps NULL back to these
                     ' same values.
                     If numero1 <> Short.MinValue Then
                        cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                     Else
                        cmd.Parameters.AddWithValue("@NUMERO1", DBNull.Value)
                     End If
                     If numero2 <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@NUMERO2", numero2)
                     Else
                        cmd.Parameters.AddWithValue("@NUMERO2", DBNull.Value)
                     End If
         cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
         cmd.Parameters.AddWithValue("@ANULADO", False)
         cmd.Parameters.AddWithValue("@BORRADO", False)
         ' F_ALTA is set only here. INSERT_ASIENTOS_STOCK later uses it as the cutoff date for its
         ' warehouse check.
         cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()

      End Using

      'Inserto Items
      oPRODUCCION_INFORMES_PRODUCCION_ITEMS.INSERT(trs, registro, ds)

      'Inserto Materia Prima
      oPRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA.INSERT(trs, registro, ds)

      'Inserto el Asiento de Stock
      INSERT_ASIENTOS_STOCK(trs, registro)

      Return registro

   End Function

   ''' <summary>
   ''' Rewrites an existing report by replacing rather than merging. The stock entry and all detail
   ''' rows are removed, the header fields are overwritten, and the details and stock entry are
   ''' rebuilt from ds. F_ALTA and ANULADO are left as they are, so the rebuilt stock entry still
   ''' checks warehouses against the original creation time.
   ''' </summary>
   Public Shared Sub UPDATE(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Integer,
                            ByVal fecha As Date,
                            ByVal numero1 As Integer,
                            ByVal numero2 As Integer,
                            ByVal observaciones As String,
                            ByVal ds As DataSetPRODUCCION_INFORMES_PRODUCCION)

      'Primero borro los datos relacionado, ya sea ITEMS o ASIENTOS de STOCK
      Dim asiento_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.InformeProduccion, mDB.P_NUMERO_LOCAL, registro)
      ' A result of 0 is taken to mean the report has no stock entry. That happens when no detail
      ' line passed the warehouse check the last time the entry was built.
      If asiento_stock <> 0 Then
         oASIENTOS_STOCK.DELETE(trs, P_NUMERO_LOCAL, asiento_stock)
      End If
      'Borra los items
      oPRODUCCION_INFORMES_PRODUCCION_ITEMS.DELETE(trs, registro)
      'Borra la materia prima
      oPRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA.DELETE(trs, registro)

      ' The key columns REGISTRO_CUIT and REGISTRO are never changed here. F_MODI records the time
      ' of this edit, and USUARIO is overwritten with the shared USUARIO value.
      Dim sSQL As String = "UPDATE PRODUCCION_INFORMES_PRODUCCION SET " &
                           "FECHA = @FECHA, " &
                           "NUMERO1 = @NUMERO1, " &
                           "NUMERO2 = @NUMERO2, " &
                           "OBSERVACIONES = @OBSERVACIONES, " &
                           "F_MODI = @F_MODI, " &
                           "USUARIO = @USUARIO " &
                           "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"

      Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@FECHA", fecha)
                     ' These are the same sentinels as in INSERT: Short.MinValue for numero1 and
                     ' Integer.MinValue for numero2 clear the column to NULL.
                     If numero1 <> Short.MinValue Then
                        cmd.Parameters.AddWithValue("@NUMERO1", numero1)
                     Else
                        cmd.Parameters.AddWithValue("@NUMERO1", DBNull.Value)
                     End If
                     If numero2 <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@NUMERO2", numero2)
                     Else
                        cmd.Parameters.AddWithValue("@NUMERO2", DBNull.Value)
                     End If
         cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
         cmd.ExecuteNonQuery()
      End Using

      'Inserto Items
      oPRODUCCION_INFORMES_PRODUCCION_ITEMS.INSERT(trs, registro, ds)

      'Inserto Materia Prima
      oPRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA.INSERT(trs, registro, ds)

      'Inserto el Asiento de Stock
      INSERT_ASIENTOS_STOCK(trs, registro)

   End Sub

   ''' <summary>
   ''' Removes the dependents before the header, in the same order UPDATE uses. When REGISTRO does
   ''' not exist, the header and detail DELETE statements simply affect no rows.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)

      'Primero borro los datos relacionado, ya sea ITEMS o ASIENTOS de STOCK
      Dim asiento_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.InformeProduccion, mDB.P_NUMERO_LOCAL, registro)
      If asiento_stock <> 0 Then
         oASIENTOS_STOCK.DELETE(trs, P_NUMERO_LOCAL, asiento_stock)
      End If
      'Borra los items
      oPRODUCCION_INFORMES_PRODUCCION_ITEMS.DELETE(trs, registro)
      'Borra la materia prima
      oPRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA.DELETE(trs, registro)
      Dim sSQL As String = "DELETE 
                            FROM PRODUCCION_INFORMES_PRODUCCION 
                            WHERE 
                            REGISTRO_CUIT = @REGISTRO_CUIT AND 
                            REGISTRO = @REGISTRO"
      Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Returns the highest REGISTRO of the current REGISTRO_CUIT, or 0 when it has none. Unlike the
   ''' numbering in INSERT, it takes no lock and runs on its own connection, so the value can change
   ''' before a caller uses it.
   ''' </summary>
   Public Shared Function SELECT_MAX_REGISTRO() As Integer
      Dim valor As Integer
      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM PRODUCCION_INFORMES_PRODUCCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
               If Not IsDBNull(dr.Item(0)) Then
                  valor = CInt(dr.Item(0))
               Else
                  valor = 0
               End If
            Else
               valor = 0
            End If
            dr.Close()
         End Using
      End Using
      Return valor
   End Function

   ''' <summary>
   ''' Reads NUMERO1 of one report and returns a NULL as Integer.MinValue. The report is expected to
   ''' exist, because the column is read right after Read without testing its result.
   ''' </summary>
   Public Shared Function SELECT_NUMERO1(ByVal registro As Integer) As Integer
      Dim valor As Integer
      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()

         Dim sSQL As String = "SELECT NUMERO1 FROM PRODUCCION_INFORMES_PRODUCCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
         Using cmd As New SqlClient.SqlCommand(sSQL, cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            dr.Read()
            If dr.Item(0) IsNot DBNull.Value Then
               valor = CInt(dr.Item(0))
            Else
               valor = Integer.MinValue
            End If
            dr.Close()
         End Using
      End Using
      Return valor
   End Function

   ''' <summary>
   ''' Works like SELECT_NUMERO1 but for NUMERO2. A NULL is returned as Integer.MinValue, the same
   ''' value that INSERT and UPDATE store as NULL.
   ''' </summary>
   Public Shared Function SELECT_NUMERO2(ByVal registro As Integer) As Integer
      Dim valor As Integer
      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT NUMERO2 FROM PRODUCCION_INFORMES_PRODUCCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            dr.Read()
            If dr.Item(0) IsNot DBNull.Value Then
               valor = CInt(dr.Item(0))
            Else
               valor = Integer.MinValue
            End If
            dr.Close()
         End Using
      End Using
      Return valor
   End Function

   ''' <summary>
   ''' Builds the stock movement for one saved report from the database rather than from the
   ''' caller's dataset, so it must run after the header and both detail tables are written in trs.
   ''' Produced items enter stock and raw material leaves it. A line is included only if its code
   ''' exists in that warehouse with a FECHA_INICIO no later than the report's F_ALTA. The entry is
   ''' inserted only when at least one line qualifies.
   ''' </summary>
   Public Shared Sub INSERT_ASIENTOS_STOCK(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
      Dim fecha As Date
      Dim numero1, numero2 As Integer
      Dim f_alta As Date
      Using cmd As New SqlClient.SqlCommand("SELECT * 
                                   FROM PRODUCCION_INFORMES_PRODUCCION 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader

         ' Expects the header to exist in trs. FECHA and F_ALTA are read without a NULL test. The
         ' two numbers get the same sentinels INSERT and UPDATE use, so they reach the stock entry
         ' unchanged.
         dr.Read()
         fecha = dr.Item("FECHA")

         If dr.Item("NUMERO1") IsNot DBNull.Value Then
            numero1 = dr.Item("NUMERO1")
         Else
            numero1 = Short.MinValue
         End If
         If dr.Item("NUMERO2") IsNot DBNull.Value Then
            numero2 = dr.Item("NUMERO2")
         Else
            numero2 = Integer.MinValue
         End If
         f_alta = Convert.ToDateTime(dr.Item("F_ALTA"))

         dr.Close()
      End Using

      'Obtengo las filas para el asiento de stock
      Dim asiento_stock As New DataSetASIENTOS_STOCK
      ' This is a fresh local dataset filled from the database; the ds passed to INSERT or UPDATE
      ' is not used here.
      Dim ds As New DataSetPRODUCCION_INFORMES_PRODUCCION

      'Traigo los ITEMS 
      Using da As New SqlClient.SqlDataAdapter("SELECT * FROM PRODUCCION_INFORMES_PRODUCCION_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection)
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
         ' The adapter's command has to be enlisted in trs. SqlClient will not run a command
         ' without the transaction on a connection that has one pending, and enlisting also lets
         ' it read the rows just written.
         da.SelectCommand.Transaction = trs
         da.Fill(ds.ITEMS)
      End Using
      For Each row As DataSetPRODUCCION_INFORMES_PRODUCCION.ITEMSRow In ds.ITEMS

         Dim existe_item_origen As Boolean
         ' Checks that the item is set up in this warehouse from a start date on or before the
         ' report's F_ALTA. Items that fail the check are left out of the stock entry and raise no
         ' error.
         Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", row.CODIGO)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", row.NUMERO_ALMACEN)
            cmd.Parameters.AddWithValue("@F_ALTA", f_alta)
            Dim resultado As Integer = cmd.ExecuteScalar
            If resultado > 0 Then
               existe_item_origen = True
            Else
               existe_item_origen = False
            End If
         End Using

         If existe_item_origen Then
            'Los ARTÍCULOS producidos se registran en el ASIENTO de STOCK
            Dim rowASIENTO_STOCK As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = asiento_stock.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
            rowASIENTO_STOCK.RENGLON = asiento_stock.ASIENTOS_STOCK_ITEMS.Count + 1
            rowASIENTO_STOCK.CODIGO = row.CODIGO
            rowASIENTO_STOCK.DESCRIPCION = row.DESCRIPCION
            rowASIENTO_STOCK.UNIDAD_MEDIDA = row.UNIDAD_MEDIDA
            ' Produced items add stock. CANTIDAD 5 gives ingreso 5 and egreso 0, while -3 gives
            ' egreso 3. Zero falls to the else branch and records 0 in both columns.
            If row.CANTIDAD > 0 Then
               rowASIENTO_STOCK.CANTIDAD_INGRESO = row.CANTIDAD
               rowASIENTO_STOCK.CANTIDAD_EGRESO = 0
            Else
               rowASIENTO_STOCK.CANTIDAD_INGRESO = 0
               rowASIENTO_STOCK.CANTIDAD_EGRESO = -1 * row.CANTIDAD
            End If
            rowASIENTO_STOCK.NUMERO_ALMACEN = row.NUMERO_ALMACEN
            rowASIENTO_STOCK.NUMERO_LOTE = row.NUMERO_LOTE
            ' Produced items carry Integer.MinValue as their supplier, whereas the raw material
            ' lines below copy the row's NUMERO_PROVEEDOR.
            rowASIENTO_STOCK.NUMERO_PROVEEDOR = Integer.MinValue
            ' The cost and its date are looked up per code through oTABLA_ITEMS_VENTA, which takes
            ' two queries for each line.
            rowASIENTO_STOCK.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(row.CODIGO, Nothing)
            rowASIENTO_STOCK.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(row.CODIGO, Nothing)
            rowASIENTO_STOCK.OBSERVACIONES = ""
            asiento_stock.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(rowASIENTO_STOCK)
         End If
      Next

      'Fin del insertado de los items

      'Traigo la MATERIA PRIMA
      Using da As New SqlClient.SqlDataAdapter("SELECT * FROM PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection)
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
         da.SelectCommand.Transaction = trs
         da.Fill(ds.MATERIA_PRIMA)
      End Using
      ' Raw material runs in the opposite direction to produced items. It uses
      ' CODIGO_MATERIA_PRIMA for both the warehouse check and the stock line.
      For Each row As DataSetPRODUCCION_INFORMES_PRODUCCION.MATERIA_PRIMARow In ds.MATERIA_PRIMA

         Dim existe_item_origen As Boolean
         Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", row.CODIGO_MATERIA_PRIMA)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", row.NUMERO_ALMACEN)
            cmd.Parameters.AddWithValue("@F_ALTA", f_alta)
            Dim resultado As Integer = cmd.ExecuteScalar
            If resultado > 0 Then
               existe_item_origen = True
            Else
               existe_item_origen = False
            End If
         End Using

         If existe_item_origen Then
            'La MATERIA PRIMA es hecha egresar en el ASIENTO de STOCK
            Dim rowASIENTO_STOCK As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow = asiento_stock.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
            rowASIENTO_STOCK.RENGLON = asiento_stock.ASIENTOS_STOCK_ITEMS.Count + 1
            rowASIENTO_STOCK.CODIGO = row.CODIGO_MATERIA_PRIMA
            rowASIENTO_STOCK.DESCRIPCION = row.DESCRIPCION
            rowASIENTO_STOCK.UNIDAD_MEDIDA = row.UNIDAD_MEDIDA
            ' Positive CANTIDAD is consumed, so 4 gives egreso 4. A negative value such as -2
            ' becomes ingreso 2, and zero records 0 in both columns.
            If row.CANTIDAD > 0 Then
               rowASIENTO_STOCK.CANTIDAD_INGRESO = 0
               rowASIENTO_STOCK.CANTIDAD_EGRESO = row.CANTIDAD
            Else
               rowASIENTO_STOCK.CANTIDAD_INGRESO = -row.CANTIDAD
               rowASIENTO_STOCK.CANTIDAD_EGRESO = 0
            End If
            rowASIENTO_STOCK.NUMERO_ALMACEN = row.NUMERO_ALMACEN
            rowASIENTO_STOCK.NUMERO_LOTE = row.NUMERO_LOTE
            rowASIENTO_STOCK.NUMERO_PROVEEDOR = row.NUMERO_PROVEEDOR
            rowASIENTO_STOCK.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(row.CODIGO_MATERIA_PRIMA, Nothing)
            rowASIENTO_STOCK.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(row.CODIGO_MATERIA_PRIMA, Nothing)
            ' Each raw material line names the finished CODIGO it was used for, because several
            ' products in one report can use the same material.
            rowASIENTO_STOCK.OBSERVACIONES = "PRODUCTO ELABORADO " & row.CODIGO
            asiento_stock.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(rowASIENTO_STOCK)
         End If
      Next


      ' With no qualifying line, no entry is written. UPDATE and DELETE only delete an entry when
      ' their lookup by InformeProduccion and REGISTRO returns a non-zero number.
      If asiento_stock.ASIENTOS_STOCK_ITEMS.Count > 0 Then
         'Finalmente Inserto el Asiento de Stock
         oASIENTOS_STOCK.INSERT(trs, TiposMovimientosStockENUM.InformeProduccion, registro, fecha, "PR", "X", numero1, numero2, Integer.MinValue, Integer.MinValue, Short.MinValue, "", "", Integer.MinValue, oTIPOS_MOVIMIENTO_STOCK.SELECT_DESCRIPCION(7), Short.MinValue, Integer.MinValue, asiento_stock)
      End If

   End Sub

   ''' <summary>
   ''' Stamps the modification time and user with the values passed in, not with Date.Now and the
   ''' shared USUARIO that UPDATE uses. No other column is touched.
   ''' </summary>
   Public Shared Sub UPDATE_F_MODI(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal f_modi As Date, ByVal usuario As String)
      Using cmd As New SqlClient.SqlCommand("UPDATE PRODUCCION_INFORMES_PRODUCCION SET F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@F_MODI", f_modi)
         cmd.Parameters.AddWithValue("@USUARIO", usuario)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Returns the ANULADO flag of one report. As with SELECT_NUMERO1, the report is expected to
   ''' exist.
   ''' </summary>
   Public Shared Function SELECT_ANULADO(ByVal registro As Integer) As Boolean
      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand("SELECT ANULADO FROM PRODUCCION_INFORMES_PRODUCCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            dr.Read()
            Dim valor As Boolean = dr.Item(0)
            dr.Close()
            Return valor
         End Using
      End Using
   End Function

End Class
