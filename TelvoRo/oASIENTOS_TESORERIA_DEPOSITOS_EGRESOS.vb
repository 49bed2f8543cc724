' Stores the bank deposit lines of a treasury entry in SQL Server, keyed by REGISTRO_CUIT, a local
' number and a registro number. CREATE builds the table and an index on those three key columns.
' INSERT writes one row per DataTable row, and DELETE removes every row of one entry. All three
' run on the caller's transaction, so the caller decides commit or rollback. The table has no
' primary key, so several lines per entry are allowed, and inserting again without deleting first
' duplicates them; replacing an entry's lines takes DELETE then INSERT in the same transaction.
Imports System.Data.SqlClient

Public Class oASIENTOS_TESORERIA_DEPOSITOS_EGRESOS

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sQuery As String

      sQuery = "CREATE TABLE ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS " & _
      "(REGISTRO_CUIT INTEGER NOT NULL, " & _
      "NUMERO_LOCAL TINYINT NOT NULL, " & _
      "REGISTRO INTEGER NOT NULL, " & _
      "CODIGO_BANCO NVARCHAR(10), " & _
      "CODIGO_SUCURSAL NVARCHAR(10), " & _
      "NOMBRE_BANCO NVARCHAR(50) NOT NULL, " & _
      "NUMERO_CUENTA NVARCHAR(22) NOT NULL, " & _
      "IMPORTE MONEY, " & _
      "RENGLON_IMPUTACION SMALLINT)"

      ' The table must exist before the index below can be built; both run on the same
      ' transaction, so rolling it back after a failed index also drops the table.
      Using cmd As New SqlCommand(sQuery, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' Non-unique index over the entry key, which is the column set DELETE filters on.
      Using cmd As New SqlCommand("CREATE NONCLUSTERED INDEX IX_ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS ON ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Sub INSERT(ByVal trs As SqlTransaction,
                            ByVal numero_local As Byte,
                            ByVal registro As Integer,
                            ByVal dtASIENTOS_TESORERIA_DEPOSITOS_EGRESOS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSDataTable)

      ' An empty DataTable inserts nothing; each row gets its own command, and the first failing
      ' row aborts the loop with earlier rows already written on the transaction.
      For Each drASIENTOS_TESORERIA_DEPOSITOS_EGRESOS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_DEPOSITOS_EGRESOSRow In dtASIENTOS_TESORERIA_DEPOSITOS_EGRESOS
         Using cmd As New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS (" & _
                                     "REGISTRO_CUIT, " & _
                                     "NUMERO_LOCAL, " & _
                                     "REGISTRO, " & _
                                     "CODIGO_BANCO, " & _
                                     "CODIGO_SUCURSAL, " & _
                                     "NOMBRE_BANCO, " & _
                                     "NUMERO_CUENTA, " & _
                                     "IMPORTE, " & _
                                     "RENGLON_IMPUTACION) " & _
                                     "VALUES (" & _
                                     "@REGISTRO_CUIT, " & _
                                     "@NUMERO_LOCAL, " & _
                                     "@REGISTRO, " & _
                                     "@CODIGO_BANCO, " & _
                                     "@CODIGO_SUCURSAL, " & _
                                     "@NOMBRE_BANCO, " & _
                                     "@NUMERO_CUENTA, " & _
                                     "@IMPORTE, " & _
                                     "@RENGLON_IMPUTACION)", trs.Connection, trs)

            ' The three key values come from REGISTRO_CUIT and the method's parameters, not from
            ' the row, so every row in the table is filed under the same entry.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@CODIGO_BANCO", drASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_BANCO)
            cmd.Parameters.AddWithValue("@CODIGO_SUCURSAL", drASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.CODIGO_SUCURSAL)
            cmd.Parameters.AddWithValue("@NOMBRE_BANCO", drASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NOMBRE_BANCO)
            cmd.Parameters.AddWithValue("@NUMERO_CUENTA", drASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.NUMERO_CUENTA)
            ' Read through Item instead of the typed property so a DBNull amount is passed on as
            ' SQL NULL; the typed properties used for the other columns throw
            ' StrongTypingException on DBNull.
            cmd.Parameters.AddWithValue("@IMPORTE", drASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.Item("IMPORTE"))
            cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", drASIENTOS_TESORERIA_DEPOSITOS_EGRESOS.RENGLON_IMPUTACION)
            cmd.ExecuteNonQuery()
         End Using
      Next

   End Sub

   Public Shared Sub DELETE(ByVal trs As SqlTransaction,
                            ByVal numero_local As Byte,
                            ByVal registro As Integer)

      ' Removes all lines of the entry at once; no matching rows is not an error.
      Using cmd As New SqlCommand("DELETE " & _
                                  "FROM ASIENTOS_TESORERIA_DEPOSITOS_EGRESOS " & _
                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                  "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                                  "REGISTRO = @REGISTRO", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

End Class
