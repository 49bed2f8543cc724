''' <summary>
''' Persists the item lines of a sales budget to VENTAS_PRESUPUESTOS_ITEMS, running every statement
''' on the connection and transaction the caller supplies. INSERT writes all item rows of a typed
''' dataset under one (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO) key, DELETE clears that key, and
''' UPDATE_CODIGO_ITEM renames an item code across all budgets of the current REGISTRO_CUIT. Because
''' the table's primary key includes RENGLON, a budget's lines must be deleted before they are
''' inserted again, or the second insert fails on a duplicate key.
''' </summary>
Public Class oVENTAS_PRESUPUESTOS_ITEMS

  Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

    ' The primary key makes each RENGLON unique within a budget; SQL Server forces primary key
    ' columns to NOT NULL, so NUMERO_LOCAL and RENGLON reject NULL despite their bare
    ' declarations. CANTIDAD is FLOAT while amounts are MONEY, so quantities are not limited to
    ' four decimals.
    Dim sql_create As String = "
      CREATE TABLE VENTAS_PRESUPUESTOS_ITEMS ( 
      REGISTRO_CUIT INTEGER NOT NULL,  
      NUMERO_LOCAL TINYINT,  
      REGISTRO INTEGER NOT NULL,  
      RENGLON SMALLINT,  
      CODIGO NVARCHAR(12),  
      DESCRIPCION NVARCHAR(512),  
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
      CODIGO_ACTIVIDAD NVARCHAR(10),  
      TIPO_ITEM_STOCK NVARCHAR(50),  
      CONSTRAINT PK_VENTAS_PRESUPUESTOS_ITEMS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON))"

    Using cmd As New SqlClient.SqlCommand(sql_create, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Inserts one row per item row in the dataset; the key columns come from the arguments and
  ''' mDB.REGISTRO_CUIT, so every line lands under the same budget. Two dataset rows sharing a
  ''' RENGLON, or lines already stored for this budget, make ExecuteNonQuery throw a primary key
  ''' violation, and rows written earlier in the loop stay pending in the transaction until the
  ''' caller commits or rolls back.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dsVENTAS_PRESUPUESTOS As DataSetVENTAS_PRESUPUESTOS)

    ' Built once outside the loop; each row then gets a fresh command, so its parameter collection
    ' starts empty and no name is added twice.
    Dim sql_insert As String = "INSERT INTO VENTAS_PRESUPUESTOS_ITEMS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, CODIGO, DESCRIPCION, TIPO_UNIDAD_MEDIDA, UNIDAD_MEDIDA, CANTIDAD, PRECIO, PRECIO_NETO, PRECIO_TABLA_ITEMS, PORCENTAJE_BONIFICACION, TIPO_PORCENTAJE_IVA, PORCENTAJE_IVA, PORCENTAJE_IMPUESTO_INTERNO, IMPUESTO_INTERNO_FIJO, IMPUESTO_ICLYGN, IMPUESTO_TH, IMPORTE_BONIFICACION, IMPORTE_DESCUENTO, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_TOTAL, CODIGO_ACTIVIDAD,TIPO_ITEM_STOCK) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @CODIGO, @DESCRIPCION, @TIPO_UNIDAD_MEDIDA, @UNIDAD_MEDIDA, @CANTIDAD, @PRECIO, @PRECIO_NETO, @PRECIO_TABLA_ITEMS, @PORCENTAJE_BONIFICACION, @TIPO_PORCENTAJE_IVA, @PORCENTAJE_IVA, @PORCENTAJE_IMPUESTO_INTERNO, @IMPUESTO_INTERNO_FIJO, @IMPUESTO_ICLYGN, @IMPUESTO_TH, @IMPORTE_BONIFICACION, @IMPORTE_DESCUENTO, @IMPORTE_GRAVADO, @IMPORTE_EXENTO, @IMPORTE_NO_GRAVADO, @IMPORTE_IVA, @IMPORTE_IMPUESTOS_INTERNOS, @IMPORTE_IMPUESTO_ICLYGN, @IMPORTE_IMPUESTO_TH, @IMPORTE_TOTAL,@CODIGO_ACTIVIDAD,@TIPO_ITEM_STOCK)"

    For Each VENTAS_PRESUPUESTOS_ITEMS As DataSetVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_ITEMSRow In dsVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_ITEMS

      Using cmd As New SqlClient.SqlCommand(sql_insert, trs.Connection, trs)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        cmd.Parameters.AddWithValue("@RENGLON", VENTAS_PRESUPUESTOS_ITEMS.RENGLON)
        ' An empty item code is stored as NULL, so such lines never match CODIGO equality filters
        ' like the one in UPDATE_CODIGO_ITEM.
        If VENTAS_PRESUPUESTOS_ITEMS.CODIGO <> "" Then
          cmd.Parameters.AddWithValue("@CODIGO", VENTAS_PRESUPUESTOS_ITEMS.CODIGO)
        Else
          cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
        End If
        cmd.Parameters.AddWithValue("@DESCRIPCION", VENTAS_PRESUPUESTOS_ITEMS.DESCRIPCION)
        cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", VENTAS_PRESUPUESTOS_ITEMS.TIPO_UNIDAD_MEDIDA)
        cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", VENTAS_PRESUPUESTOS_ITEMS.UNIDAD_MEDIDA)
        cmd.Parameters.AddWithValue("@CANTIDAD", VENTAS_PRESUPUESTOS_ITEMS.CANTIDAD)
        cmd.Parameters.AddWithValue("@PRECIO", VENTAS_PRESUPUESTOS_ITEMS.PRECIO)
        cmd.Parameters.AddWithValue("@PRECIO_NETO", VENTAS_PRESUPUESTOS_ITEMS.PRECIO_NETO)
        cmd.Parameters.AddWithValue("@PRECIO_TABLA_ITEMS", VENTAS_PRESUPUESTOS_ITEMS.PRECIO_TABLA_ITEMS)
        cmd.Parameters.AddWithValue("@PORCENTAJE_BONIFICACION", VENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_BONIFICACION)
        cmd.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", VENTAS_PRESUPUESTOS_ITEMS.TIPO_PORCENTAJE_IVA)
        cmd.Parameters.AddWithValue("@PORCENTAJE_IVA", VENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IVA)
        cmd.Parameters.AddWithValue("@PORCENTAJE_IMPUESTO_INTERNO", VENTAS_PRESUPUESTOS_ITEMS.PORCENTAJE_IMPUESTO_INTERNO)
        cmd.Parameters.AddWithValue("@IMPUESTO_INTERNO_FIJO", VENTAS_PRESUPUESTOS_ITEMS.IMPUESTO_INTERNO_FIJO)
        cmd.Parameters.AddWithValue("@IMPUESTO_ICLYGN", VENTAS_PRESUPUESTOS_ITEMS.IMPUESTO_ICLYGN)
        cmd.Parameters.AddWithValue("@IMPUESTO_TH", VENTAS_PRESUPUESTOS_ITEMS.IMPUESTO_TH)
        cmd.Parameters.AddWithValue("@IMPORTE_BONIFICACION", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_BONIFICACION)
        cmd.Parameters.AddWithValue("@IMPORTE_DESCUENTO", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_DESCUENTO)
        cmd.Parameters.AddWithValue("@IMPORTE_GRAVADO", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_GRAVADO)
        cmd.Parameters.AddWithValue("@IMPORTE_EXENTO", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_EXENTO)
        cmd.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_NO_GRAVADO)
        cmd.Parameters.AddWithValue("@IMPORTE_IVA", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IVA)
        cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTOS_INTERNOS)
        cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_ICLYGN)
        cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_IMPUESTO_TH)
        cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", VENTAS_PRESUPUESTOS_ITEMS.IMPORTE_TOTAL)
        ' Unlike CODIGO, CODIGO_ACTIVIDAD and TIPO_ITEM_STOCK get no empty-to-NULL conversion and
        ' are written exactly as the row holds them.
        cmd.Parameters.AddWithValue("@CODIGO_ACTIVIDAD", VENTAS_PRESUPUESTOS_ITEMS.CODIGO_ACTIVIDAD)
        cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", VENTAS_PRESUPUESTOS_ITEMS.TIPO_ITEM_STOCK)

        cmd.ExecuteNonQuery()

      End Using

    Next

  End Sub

  ''' <summary>
  ''' Deletes all item lines of one budget for the current REGISTRO_CUIT; affects zero rows without
  ''' error when none exist.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

    Using cmd As New SqlClient.SqlCommand("DELETE FROM VENTAS_PRESUPUESTOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Replaces codigo_viejo with codigo_nuevo on every item line of the current REGISTRO_CUIT,
  ''' across all locals and budgets. For example, renaming A1 to B2 rewrites each stored A1 line of
  ''' that REGISTRO_CUIT, while lines stored with a NULL code never match. CODIGO is not in the
  ''' primary key, so the rename cannot cause key conflicts, but the column is NVARCHAR(12), so a
  ''' longer codigo_nuevo makes the update fail.
  ''' </summary>
  Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)

    Using cmd As New SqlClient.SqlCommand("UPDATE VENTAS_PRESUPUESTOS_ITEMS SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
      cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

End Class
