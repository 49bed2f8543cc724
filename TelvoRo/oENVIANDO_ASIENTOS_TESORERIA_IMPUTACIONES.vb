''' <summary>
''' Manages the ENVIANDO_ASIENTOS_TESORERIA_IMPUTACIONES table, whose rows are numbered by RENGLON
''' within each REGISTRO of a REGISTRO_CUIT. CREATE builds it, and two bulk updates rename a code
''' across the current company's rows: UPDATE_CODIGO_CUENTA changes CODIGO_CUENTA and UPDATE_CODIGO
''' changes CODIGO_MEDIO_PAGO. Both run on the caller's transaction, so a rename commits together
''' with the caller's other changes.
''' </summary>
Public Class oENVIANDO_ASIENTOS_TESORERIA_IMPUTACIONES

   Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

    ' RENGLON is declared without NOT NULL, but SQL Server makes primary key columns non-null, and
    ' each RENGLON must be unique within one REGISTRO_CUIT and REGISTRO.
    Dim sSQL = "CREATE TABLE ENVIANDO_ASIENTOS_TESORERIA_IMPUTACIONES " &
                "(REGISTRO_CUIT INTEGER NOT NULL, " &
                "REGISTRO INTEGER NOT NULL, " &
                "RENGLON SMALLINT, " &
                "TIPO_MEDIO_PAGO TINYINT, " &
                "CODIGO_CUENTA SMALLINT, " &
                "DESCRIPCION_CUENTA NVARCHAR(60), " &
                "CODIGO_MEDIO_PAGO SMALLINT, " &
                "DESCRIPCION_MEDIO_PAGO NVARCHAR(50), " &
                "ESTADO_CONCILIACION TINYINT, " &
                "DETALLE NVARCHAR(160), " &
                "IMPORTE_DEBE MONEY, " &
                "IMPORTE_HABER MONEY, " &
                "TIPO_MONEDA MONEY, " &
                "TIPO_CAMBIO MONEY, " &
                "CONSTRAINT PK_ENVIANDO_ASIENTOS_TESORERIA_IMPUTACIONES PRIMARY KEY (REGISTRO_CUIT, REGISTRO, RENGLON))"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub UPDATE_CODIGO_CUENTA(trs As SqlClient.SqlTransaction, codigo1 As Short, codigo2 As Short)

      Dim sSQL As String

      ' Every row of the current company whose CODIGO_CUENTA equals codigo1 switches to codigo2,
      ' across all REGISTRO values; with codigo1 = 110 and codigo2 = 115, each line on account 110
      ' ends up on 115, and DESCRIPCION_CUENTA stays as stored.
      sSQL = "UPDATE ENVIANDO_ASIENTOS_TESORERIA_IMPUTACIONES SET " &
             "CODIGO_CUENTA = @CODIGO2 " &
             "WHERE " &
             "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
             "CODIGO_CUENTA = @CODIGO1"

      Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO1", codigo1)
         cmd.Parameters.AddWithValue("@CODIGO2", codigo2)
         cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
         cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Sub UPDATE_CODIGO(trs As SqlClient.SqlTransaction, codigo1 As Short, codigo2 As Short)

      Dim sSQL As String

      ' Same rename for CODIGO_MEDIO_PAGO across all of the company's rows; DESCRIPCION_MEDIO_PAGO
      ' is not touched.
      sSQL = "UPDATE ENVIANDO_ASIENTOS_TESORERIA_IMPUTACIONES SET " &
             "CODIGO_MEDIO_PAGO = @CODIGO2 " &
             "WHERE " &
             "REGISTRO_CUIT = @REGISTRO_CUIT AND " &
             "CODIGO_MEDIO_PAGO = @CODIGO1"

      Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO1", codigo1)
         cmd.Parameters.AddWithValue("@CODIGO2", codigo2)
         cmd.ExecuteNonQuery()
      End Using

   End Sub


   End Class
