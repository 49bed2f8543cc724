''' <summary>
''' Stores the raw material lines of each production report: for each finished item CODIGO, the
''' CODIGO_MATERIA_PRIMA it uses, the quantity, and the warehouse, lot and supplier.
''' oPRODUCCION_INFORMES_PRODUCCION calls DELETE and then INSERT inside its own transaction to
''' replace a report's lines, and its stock entry builder reads these rows back afterwards. The two
''' UPDATE_CODIGO methods rename a code across the current REGISTRO_CUIT's rows.
''' </summary>
Public Class oPRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA
   ''' <summary>
   ''' Adds NOMBRE_PROVEEDOR through a left join. Lines with no matching supplier still appear, with
   ''' an empty name instead of NULL. No REGISTRO_CUIT filter is applied.
   ''' </summary>
   Public Shared SQL As String = "
                  SELECT *,
                  CASE WHEN NOT TABLA_PROVEEDORES.NOMBRE IS NULL THEN TABLA_PROVEEDORES.NOMBRE ELSE '' END AS NOMBRE_PROVEEDOR
                  FROM PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA
                  LEFT JOIN TABLA_PROVEEDORES ON
                  TABLA_PROVEEDORES.REGISTRO_CUIT = PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA.REGISTRO_CUIT AND 
                  TABLA_PROVEEDORES.NUMERO = PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA.NUMERO_PROVEEDOR"
   ''' <summary>
   ''' The key allows only one line per product and raw material pair in a report. CANTIDAD is REAL,
   ''' so quantities are stored as approximate floating-point values.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
      Dim SQL As String = "
            CREATE TABLE PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA (
            REGISTRO_CUIT INTEGER NOT NULL, 
            REGISTRO INTEGER NOT NULL, 
            CODIGO NVARCHAR(12) NOT NULL, 
            CODIGO_MATERIA_PRIMA NVARCHAR(12), 
            DESCRIPCION NVARCHAR(255), 
            UNIDAD_MEDIDA NVARCHAR(30), 
            CANTIDAD REAL, 
            NUMERO_ALMACEN SMALLINT, 
            NUMERO_LOTE NVARCHAR(12), 
            NUMERO_PROVEEDOR INTEGER,  
            CONSTRAINT PK_PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA PRIMARY KEY (REGISTRO_CUIT, REGISTRO, CODIGO, CODIGO_MATERIA_PRIMA))"
      Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Writes each row of ds.MATERIA_PRIMA under the given REGISTRO and never overwrites, so old
   ''' lines must be deleted first. An empty table inserts nothing. Two rows with the same CODIGO
   ''' and CODIGO_MATERIA_PRIMA break the key, and the exception reaches the caller.
   ''' </summary>
   Public Shared Sub INSERT(ByRef trs As SqlClient.SqlTransaction, ByVal registro As Integer, ByVal ds As DataSetPRODUCCION_INFORMES_PRODUCCION)
      For Each row As DataSetPRODUCCION_INFORMES_PRODUCCION.MATERIA_PRIMARow In ds.MATERIA_PRIMA
         Using cmd As New SqlClient.SqlCommand("INSERT INTO PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA (REGISTRO_CUIT, REGISTRO, CODIGO, CODIGO_MATERIA_PRIMA, DESCRIPCION, UNIDAD_MEDIDA, CANTIDAD, NUMERO_ALMACEN,NUMERO_LOTE, NUMERO_PROVEEDOR ) VALUES (@REGISTRO_CUIT, @REGISTRO, @CODIGO, @CODIGO_MATERIA_PRIMA, @DESCRIPCION, @UNIDAD_MEDIDA, @CANTIDAD, @NUMERO_ALMACEN, @NUMERO_LOTE, @NUMERO_PROVEEDOR)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@CODIGO", row.CODIGO)
            cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", row.CODIGO_MATERIA_PRIMA)
            cmd.Parameters.AddWithValue("@DESCRIPCION", row.DESCRIPCION)
            cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", row.UNIDAD_MEDIDA)
            cmd.Parameters.AddWithValue("@CANTIDAD", row.CANTIDAD)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", row.NUMERO_ALMACEN)
            cmd.Parameters.AddWithValue("@NUMERO_LOTE", row.NUMERO_LOTE)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", row.NUMERO_PROVEEDOR)


            cmd.ExecuteNonQuery()
         End Using
      Next
   End Sub

   ''' <summary>
   ''' Removes all lines of one report. It runs before the lines are re-inserted on UPDATE and
   ''' before the header is removed on DELETE.
   ''' </summary>
   Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal registro As Integer)
      Dim sSQL As String = "DELETE 
                            FROM PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA 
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
   ''' Renames a raw material code in every report of the current REGISTRO_CUIT. If a report already
   ''' has a line with the new code for the same product, the key is broken and the statement fails.
   ''' </summary>
   Public Shared Sub UPDATE_CODIGO(ByVal trs As SqlClient.SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)
      Using cmd As New SqlClient.SqlCommand("UPDATE PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA SET CODIGO_MATERIA_PRIMA = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_MATERIA_PRIMA = @CODIGO_VIEJO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
         cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Does the same rename for the product column CODIGO, changing only this table.
   ''' </summary>
   Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)
      Using cmd As New SqlClient.SqlCommand("UPDATE PRODUCCION_INFORMES_PRODUCCION_MATERIA_PRIMA SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
         cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

End Class
