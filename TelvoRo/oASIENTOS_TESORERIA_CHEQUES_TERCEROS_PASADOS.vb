' Stores cheque rows linked to treasury entries and answers questions about them, with every row
' and query scoped by the shared REGISTRO_CUIT value. An entry is identified by its NUMERO_LOCAL
' and REGISTRO pair, and a cheque by its NUMERO_LOCAL_CHEQUE and REGISTRO_INTERNO_CHEQUE pair.
' CREATE, INSERT and DELETE run on the caller's transaction. EXISTE,
' SELECT_EXISTE_CHEQUES_TERCEROS_USADOS and CUENTA_SALIDAS open their own connection, and EXISTE
' and CUENTA_SALIDAS count only rows whose header in ASIENTOS_TESORERIA has ANULADO = 0.
' SELECT_EXISTE_CHEQUES_TERCEROS_USADOS reads an entry's rows from
' ASIENTOS_TESORERIA_CHEQUES_TERCEROS and calls EXISTE once for each of them.
Imports System.Data.SqlClient
Public Class oASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS

  ''' <summary>
  ''' Creates the table and a secondary index inside the given transaction. The primary key is
  ''' (REGISTRO_CUIT, NUMERO_LOCAL_CHEQUE, REGISTRO_INTERNO_CHEQUE), so a cheque can occupy only one
  ''' row per REGISTRO_CUIT, whichever entry holds it. A second insert of the same cheque fails with
  ''' a key violation even when the first entry's header is annulled.
  ''' </summary>
  Public Shared Sub CREATE(ByVal trs As SqlTransaction)

    Dim ln_sql_command As String

    ln_sql_command = "CREATE TABLE ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS (" & _
                     "REGISTRO_CUIT INTEGER NOT NULL, " & _
                     "NUMERO_LOCAL TINYINT NOT NULL, " & _
                     "REGISTRO INTEGER NOT NULL, " & _
                     "NOMBRE NVARCHAR(50), " & _
                     "BANCO NVARCHAR(50), " & _
                     "CODIGO_BANCO NVARCHAR(10), " & _
                     "CODIGO_SUCURSAL NVARCHAR(10), " & _
                     "NUMERO_CUENTA NVARCHAR(22), " & _
                     "NUMERO_CHEQUE NVARCHAR(20), " & _
                     "TIPO_CLAUSULA TINYINT, " & _
                     "FECHA_EMISION DATETIME, " & _
                     "FECHA_COBRO DATETIME, " & _
                     "IMPORTE MONEY, " & _
                     "HABILITADO_PARA_PAGO BIT, " & _
                     "TIPO_ENTREGA TINYINT, " & _
                     "DEPOSITO_CODIGO_BANCO NVARCHAR(10), " & _
                     "DEPOSITO_CODIGO_SUCURSAL NVARCHAR(10), " & _
                     "DEPOSITO_NOMBRE_BANCO NVARCHAR(50), " & _
                     "DEPOSITO_NUMERO_CUENTA NVARCHAR(22), " & _
                     "RENGLON_IMPUTACION SMALLINT, " & _
                     " NUMERO_LOCAL_CHEQUE INT NOT NULL, " & _
                     "REGISTRO_INTERNO_CHEQUE INT NOT NULL, " & _
                     "CONSTRAINT PK_ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO_LOCAL_CHEQUE, REGISTRO_INTERNO_CHEQUE))"

    Using cmd = New SqlCommand(ln_sql_command, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

    ' The index is on the entry columns, which is how DELETE and the joins to ASIENTOS_TESORERIA
    ' find rows, while the primary key is ordered by cheque.
    Using cmd = New SqlCommand("CREATE INDEX IX_ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS ON ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Writes one row per DataTable row, each through a fresh command on the caller's transaction.
  ''' The entry key comes from the numero_local and registro parameters, not from the row, so every
  ''' row of the table is attached to the same entry. An empty table inserts nothing. An error on
  ''' any row leaves the loop with the earlier rows already written in the transaction, for the
  ''' caller to commit or roll back.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dtASIENTOS_TESORERIA_CHQUES_TERCEROS_PASADOS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSDataTable)

    Dim dr As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOSRow
    Dim ln_sql_command As String

    For Each dr In dtASIENTOS_TESORERIA_CHQUES_TERCEROS_PASADOS

      ln_sql_command = "INSERT INTO ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS " & _
                       "(" & _
                       "REGISTRO_CUIT, " & _
                       "NUMERO_LOCAL, " & _
                       "REGISTRO, " & _
                       "NOMBRE, " & _
                       "BANCO, " & _
                       "CODIGO_BANCO, " & _
                       "CODIGO_SUCURSAL, " & _
                       "NUMERO_CUENTA, " & _
                       "NUMERO_CHEQUE, " & _
                       "TIPO_CLAUSULA, " & _
                       "FECHA_EMISION, " & _
                       "FECHA_COBRO, " & _
                       "IMPORTE, " & _
                       "HABILITADO_PARA_PAGO, " & _
                       "TIPO_ENTREGA, " & _
                       "DEPOSITO_CODIGO_BANCO, " & _
                       "DEPOSITO_CODIGO_SUCURSAL, " & _
                       "DEPOSITO_NOMBRE_BANCO, " & _
                       "DEPOSITO_NUMERO_CUENTA, " & _
                       "RENGLON_IMPUTACION, " & _
                       "NUMERO_LOCAL_CHEQUE, " & _
                       "REGISTRO_INTERNO_CHEQUE" & _
                       ") VALUES (" & _
                       "@REGISTRO_CUIT, " & _
                       "@NUMERO_LOCAL, " & _
                       "@REGISTRO, " & _
                       "@NOMBRE, " & _
                       "@BANCO, " & _
                       "@CODIGO_BANCO, " & _
                       "@CODIGO_SUCURSAL, " & _
                       "@NUMERO_CUENTA, " & _
                       "@NUMERO_CHEQUE, " & _
                       "@TIPO_CLAUSULA, " & _
                       "@FECHA_EMISION, " & _
                       "@FECHA_COBRO, " & _
                       "@IMPORTE, " & _
                       "@HABILITADO_PARA_PAGO, " & _
                       " @TIPO_ENTREGA, " & _
                       "@DEPOSITO_CODIGO_BANCO, " & _
                       "@DEPOSITO_CODIGO_SUCURSAL, " & _
                       "@DEPOSITO_NOMBRE_BANCO, " & _
                       "@DEPOSITO_NUMERO_CUENTA, " & _
                       "@RENGLON_IMPUTACION, " & _
                       "@NUMERO_LOCAL_CHEQUE, " & _
                       "@REGISTRO_INTERNO_CHEQUE" & _
                       ")"

      Using cmd = New SqlCommand(ln_sql_command, trs.Connection, trs)

        ' Taken from the shared REGISTRO_CUIT, not from dr.
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)

        cmd.Parameters.AddWithValue("@NOMBRE", dr.NOMBRE)
        cmd.Parameters.AddWithValue("@BANCO", dr.BANCO)
        cmd.Parameters.AddWithValue("@CODIGO_BANCO", dr.CODIGO_BANCO)
        cmd.Parameters.AddWithValue("@CODIGO_SUCURSAL", dr.CODIGO_SUCURSAL)
        cmd.Parameters.AddWithValue("@NUMERO_CUENTA", dr.NUMERO_CUENTA)
        cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", dr.NUMERO_CHEQUE)
        cmd.Parameters.AddWithValue("@TIPO_CLAUSULA", dr.TIPO_CLAUSULA)
        cmd.Parameters.AddWithValue("@FECHA_EMISION", dr.FECHA_EMISION)

        ' FECHA_COBRO is the only column tested for null before reading. A typed DataSet property
        ' raises on a null column, so the test must come first, and DBNull.Value makes the stored
        ' value NULL.
        If Not dr.IsFECHA_COBRONull Then
          cmd.Parameters.AddWithValue("@FECHA_COBRO", dr.FECHA_COBRO)
        Else
          cmd.Parameters.AddWithValue("@FECHA_COBRO", DBNull.Value)
        End If

        ' The untyped indexer returns DBNull.Value for a null IMPORTE instead of raising, and
        ' AddWithValue sends that as SQL NULL.
        cmd.Parameters.AddWithValue("@IMPORTE", dr("IMPORTE"))
        cmd.Parameters.AddWithValue("@HABILITADO_PARA_PAGO", dr.HABILITADO_PARA_PAGO)
        cmd.Parameters.AddWithValue("@TIPO_ENTREGA", dr.TIPO_ENTREGA)
        cmd.Parameters.AddWithValue("@DEPOSITO_CODIGO_BANCO", dr.DEPOSITO_CODIGO_BANCO)
        cmd.Parameters.AddWithValue("@DEPOSITO_CODIGO_SUCURSAL", dr.DEPOSITO_CODIGO_SUCURSAL)
        cmd.Parameters.AddWithValue("@DEPOSITO_NOMBRE_BANCO", dr.DEPOSITO_NOMBRE_BANCO)
        cmd.Parameters.AddWithValue("@DEPOSITO_NUMERO_CUENTA", dr.DEPOSITO_NUMERO_CUENTA)
        cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", dr.RENGLON_IMPUTACION)
        ' These two values form the cheque part of the primary key. A cheque already stored under
        ' the same REGISTRO_CUIT makes ExecuteNonQuery raise.
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL_CHEQUE", dr.NUMERO_LOCAL_CHEQUE)
        cmd.Parameters.AddWithValue("@REGISTRO_INTERNO_CHEQUE", dr.REGISTRO_INTERNO_CHEQUE)

        cmd.ExecuteNonQuery()
      End Using

    Next

  End Sub

  ''' <summary>
  ''' Removes every cheque row of the entry on the caller's transaction; when no row matches,
  ''' nothing happens and no error is raised.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)

    Dim ln_sql_command As String

    ' The numeric arguments are concatenated as text. For example, numero_local 3 and registro
    ' 1205 end the clause with "NUMERO_LOCAL = 3 AND REGISTRO = 1205".
    ln_sql_command = "DELETE FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS " & _
                     "WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro

    Using cmd = New SqlCommand(ln_sql_command, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Reports whether the cheque appears in any entry whose header is not annulled. A row whose
  ''' header is missing from ASIENTOS_TESORERIA drops out of the inner join and is not counted. The
  ''' method uses its own connection and takes no part in any caller transaction.
  ''' </summary>
  Public Shared Function EXISTE(ByVal numero_local_cheque As Byte, ByVal registro_interno_cheque As Integer) As Boolean

    Dim flag_existe As Boolean = False
    Dim ln_SELECT As String

    Using cnx = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnx.Open()

      ln_SELECT = "SELECT COUNT(*) " & _
                  "FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS " &
                  "INNER JOIN ASIENTOS_TESORERIA ON " & _
                  "ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT AND " & _
                  "ASIENTOS_TESORERIA.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL AND " & _
                  "ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO " & _
                  "WHERE ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                  "ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL_CHEQUE = @NUMERO_LOCAL_CHEQUE AND " & _
                  "ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_INTERNO_CHEQUE = @REGISTRO_INTERNO_CHEQUE AND " & _
                  "ASIENTOS_TESORERIA.ANULADO = 0"

      Using cmd = New SqlCommand(ln_SELECT, cnx)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL_CHEQUE", numero_local_cheque)
        cmd.Parameters.AddWithValue("@REGISTRO_INTERNO_CHEQUE", registro_interno_cheque)

        ' COUNT(*) yields 0 when no row qualifies, so a cheque that is absent and one held only by
        ' annulled entries both give False.
        If CDec(cmd.ExecuteScalar) <> 0 Then
          flag_existe = True
        Else
          flag_existe = False
        End If

      End Using

    End Using

    Return flag_existe

  End Function

  ''' <summary>
  ''' Returns True when at least one cheque of entry (numero_local, registro) in
  ''' ASIENTOS_TESORERIA_CHEQUES_TERCEROS is reported by EXISTE; an entry with no cheques gives
  ''' False. The loop keeps reading after a match, so every row costs one EXISTE call and one extra
  ''' connection.
  ''' </summary>
  Public Shared Function SELECT_EXISTE_CHEQUES_TERCEROS_USADOS(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean

    Dim dr As SqlDataReader
    Dim existe_cheque_tercero As Boolean = False

    Using cnx = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnx.Open()

      Using cmd = New SqlCommand("SELECT * 
             FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS 
             WHERE 
             REGISTRO_CUIT = @REGISTRO_CUIT AND 
             NUMERO_LOCAL = @NUMERO_LOCAL AND
             REGISTRO = @REGISTRO", cnx)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)

        ' The open reader keeps this connection busy until Close. For that reason each nested
        ' EXISTE call works on its own connection rather than this one.
        dr = cmd.ExecuteReader

        While dr.Read

          ' The source row's NUMERO_LOCAL and REGISTRO_INTERNO are used as the cheque key of this
          ' table. CByte raises OverflowException for a NUMERO_LOCAL outside 0 to 255.
          If oASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.EXISTE(CByte(dr("NUMERO_LOCAL")), CInt(dr("REGISTRO_INTERNO"))) = True Then
            existe_cheque_tercero = True
          End If

        End While

        dr.Close()

      End Using

    End Using

    Return existe_cheque_tercero

  End Function

  ''' <summary>
  ''' Counts rows in non-annulled entries whose BANCO and NUMERO_CHEQUE text equal the arguments,
  ''' leaving out the entry given by numero_local and registro. The match is on these text columns,
  ''' not on the cheque key.
  ''' </summary>
  Public Shared Function CUENTA_SALIDAS(ByVal numero_local As Byte, ByVal registro As Integer, ByVal banco As String, ByVal numero_cheque As String) As Integer

    Dim count As Integer = 0
    Dim ln_sql_select As String

    Using cnx = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnx.Open()

      ' The OR leaves out a row only when both of its entry columns equal the arguments. With
      ' numero_local 1 and registro 500, rows in entries (1, 501) and (2, 500) are counted, and
      ' rows in (1, 500) are not.
      ln_sql_select = "SELECT COUNT(*) " & _
                     "FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS " &
                     "INNER JOIN ASIENTOS_TESORERIA ON " & _
                     "ASIENTOS_TESORERIA.REGISTRO_CUIT = ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT AND " & _
                     "ASIENTOS_TESORERIA.NUMERO_LOCAL = ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL AND " & _
                     "ASIENTOS_TESORERIA.REGISTRO = ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO " & _
                     "WHERE " & _
                     "ASIENTOS_TESORERIA.ANULADO = 0 AND " & _
                     "ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                     "ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.BANCO = @BANCO AND " & _
                     "ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_CHEQUE = @NUMERO_CHEQUE AND " & _
                     "(ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.NUMERO_LOCAL <> @NUMERO_LOCAL OR " & _
                     "ASIENTOS_TESORERIA_CHEQUES_TERCEROS_PASADOS.REGISTRO <> @REGISTRO)"

      Using cmd = New SqlCommand(ln_sql_select, cnx)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@BANCO", banco)
        cmd.Parameters.AddWithValue("@NUMERO_CHEQUE", numero_cheque)
        cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
        cmd.Parameters.AddWithValue("@REGISTRO", registro)

        ' COUNT(*) always returns exactly one row, so the scalar is a number here.
        count = CInt(cmd.ExecuteScalar)

      End Using

    End Using

    Return count

  End Function

End Class
