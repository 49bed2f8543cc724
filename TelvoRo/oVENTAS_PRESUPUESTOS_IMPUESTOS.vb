''' <summary>
''' Persists the tax lines of a sales budget to VENTAS_PRESUPUESTOS_IMPUESTOS, running every
''' statement on the connection and transaction the caller passes in. INSERT writes all tax rows of
''' a typed dataset under one (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO) key, and DELETE removes every
''' row under that same key, so calling DELETE then INSERT in one transaction replaces a budget's
''' tax lines. CREATE builds the table and its index, and SQL is a read query that adds the province
''' name and tax type description.
''' </summary>
Public Class oVENTAS_PRESUPUESTOS_IMPUESTOS

  ''' <summary>
  ''' Both joins are LEFT joins, so a tax line whose TIPO_IMPUESTO or TIPO_JURISDICCION_IIBB has no
  ''' match is still returned, with NULL in DESCRIPCION_TIPO_IMPUESTO or NOMBRE_PROVINCIA. There is
  ''' no WHERE clause, so used as is it returns every budget of every REGISTRO_CUIT.
  ''' </summary>
  Public Shared SQL As String = "SELECT VENTAS_PRESUPUESTOS_IMPUESTOS.*,
                                  TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA,
                                  TIPOS_IMPUESTO.DESCRIPCION AS DESCRIPCION_TIPO_IMPUESTO
                                  FROM VENTAS_PRESUPUESTOS_IMPUESTOS 
                                  LEFT JOIN TIPOS_IMPUESTO ON TIPOS_IMPUESTO.TIPO = VENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_IMPUESTO 
                                  LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = VENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_JURISDICCION_IIBB"

  Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

    ' No primary key or unique constraint is declared, so inserting the same budget twice adds
    ' duplicate rows instead of failing.
    Dim sql_create As String = "CREATE TABLE VENTAS_PRESUPUESTOS_IMPUESTOS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT, REGISTRO INTEGER NOT NULL, RENGLON SMALLINT, TIPO_DETERMINACION TINYINT, CODIGO SMALLINT, DESCRIPCION NVARCHAR(30), TIPO_IMPUESTO TINYINT, TIPO_JURISDICCION_IIBB SMALLINT, JURISDICCION_MUNICIPAL NVARCHAR(40), PORCENTAJE_IVA REAL, BASE_IMPONIBLE MONEY, ALICUOTA REAL, IMPORTE MONEY)"

    Using cmd As New SqlClient.SqlCommand(sql_create, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

    ' Must run after the table exists; this non-unique index covers the three columns DELETE
    ' filters on, in the same order.
    Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_PRESUPUESTOS_IMPUESTOS_REGISTRO_CUIT_REGISTRO ON VENTAS_PRESUPUESTOS_IMPUESTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Writes one database row per row of the dataset's tax table; the key columns come from the
  ''' arguments and mDB, not from the rows, so all of them land under the same budget. An empty
  ''' table writes nothing.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dsVENTAS_PRESUPUESTOS As DataSetVENTAS_PRESUPUESTOS)

    For Each VENTAS_PRESUPUESTOS_IMPUESTOS As DataSetVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_IMPUESTOSRow In dsVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_IMPUESTOS

      Using cmd As New SqlClient.SqlCommand("INSERT INTO VENTAS_PRESUPUESTOS_IMPUESTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, TIPO_DETERMINACION, CODIGO, DESCRIPCION, TIPO_IMPUESTO, TIPO_JURISDICCION_IIBB, JURISDICCION_MUNICIPAL, PORCENTAJE_IVA, BASE_IMPONIBLE, ALICUOTA, IMPORTE) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @TIPO_DETERMINACION, @CODIGO, @DESCRIPCION, @TIPO_IMPUESTO, @TIPO_JURISDICCION_IIBB, @JURISDICCION_MUNICIPAL, @PORCENTAJE_IVA, @BASE_IMPONIBLE, @ALICUOTA, @IMPORTE)", trs.Connection, trs)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)
        cmd.Parameters.AddWithValue("@RENGLON", VENTAS_PRESUPUESTOS_IMPUESTOS.RENGLON)
        cmd.Parameters.AddWithValue("@TIPO_DETERMINACION", VENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_DETERMINACION)
        cmd.Parameters.AddWithValue("@CODIGO", VENTAS_PRESUPUESTOS_IMPUESTOS.CODIGO)
        cmd.Parameters.AddWithValue("@DESCRIPCION", VENTAS_PRESUPUESTOS_IMPUESTOS.DESCRIPCION)
        cmd.Parameters.AddWithValue("@TIPO_IMPUESTO", VENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_IMPUESTO)
        cmd.Parameters.AddWithValue("@TIPO_JURISDICCION_IIBB", VENTAS_PRESUPUESTOS_IMPUESTOS.TIPO_JURISDICCION_IIBB)
        cmd.Parameters.AddWithValue("@JURISDICCION_MUNICIPAL", VENTAS_PRESUPUESTOS_IMPUESTOS.JURISDICCION_MUNICIPAL)
        ' A PORCENTAJE_IVA exactly equal to this constant is stored as NULL; any other value, zero
        ' included, is written as is.
        If VENTAS_PRESUPUESTOS_IMPUESTOS.PORCENTAJE_IVA <> -7.9228163E+28F Then
          cmd.Parameters.AddWithValue("@PORCENTAJE_IVA", VENTAS_PRESUPUESTOS_IMPUESTOS.PORCENTAJE_IVA)
        Else
          cmd.Parameters.AddWithValue("@PORCENTAJE_IVA", DBNull.Value)
        End If
        cmd.Parameters.AddWithValue("@BASE_IMPONIBLE", VENTAS_PRESUPUESTOS_IMPUESTOS.BASE_IMPONIBLE)
        cmd.Parameters.AddWithValue("@ALICUOTA", VENTAS_PRESUPUESTOS_IMPUESTOS.ALICUOTA)
        cmd.Parameters.AddWithValue("@IMPORTE", VENTAS_PRESUPUESTOS_IMPUESTOS.IMPORTE)

        cmd.ExecuteNonQuery()

      End Using

    Next

  End Sub

  ''' <summary>
  ''' Deletes every tax line of one budget for the current REGISTRO_CUIT; when none exist it affects
  ''' zero rows and raises no error.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

    Using cmd As New SqlClient.SqlCommand("DELETE FROM VENTAS_PRESUPUESTOS_IMPUESTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cmd.Parameters.AddWithValue("@REGISTRO", registro)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

End Class
