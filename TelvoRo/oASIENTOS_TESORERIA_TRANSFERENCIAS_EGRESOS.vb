' Keeps the bank transfer lines of a treasury entry in SQL Server, grouped by REGISTRO_CUIT, local
' number and registro number. CREATE makes the table plus a non-unique index on those three
' columns. INSERT copies every row of the given DataTable under one key, and DELETE clears all
' lines of that key. Each command uses the caller's SqlTransaction, so nothing is committed here.
' With no primary key, an entry can have many lines and repeated inserts pile up duplicates, so
' rewriting an entry means DELETE followed by INSERT within one transaction.
Imports System.Data.SqlClient

Public Class oASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sQuery As String

      sQuery = "CREATE TABLE ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS " & _
      "(REGISTRO_CUIT INTEGER NOT NULL, " & _
      "NUMERO_LOCAL TINYINT NOT NULL, " & _
      "REGISTRO INTEGER NOT NULL, " & _
      "CODIGO_BANCO NVARCHAR(10), " & _
      "CODIGO_SUCURSAL NVARCHAR(10), " & _
      "NOMBRE_BANCO NVARCHAR(50) NOT NULL, " & _
      "NUMERO_CUENTA NVARCHAR(22) NOT NULL, " & _
      "IMPORTE MONEY, " & _
      "RENGLON_IMPUTACION SMALLINT)"

      ' The table is created first because the index statement below refers to it; since both
      ' share the transaction, a rollback undoes both.
      Using cmd As New SqlCommand(sQuery, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' The index is not unique, so it speeds up lookups and deletes by entry without limiting the
      ' number of lines per entry.
      Using cmd As New SqlCommand("CREATE NONCLUSTERED INDEX IX_ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS ON ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   Public Shared Sub INSERT(ByVal trs As SqlTransaction,
                            ByVal numero_local As Byte,
                            ByVal registro As Integer,
                            ByVal dtASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSDataTable)

      ' Each DataTable row becomes one INSERT; with no rows nothing is written, and an exception
      ' on one row leaves the earlier inserts pending on the transaction.
      For Each drASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOSRow In dtASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS
         Using cmd As New SqlCommand("INSERT INTO ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS (" & _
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
            ' Key columns are filled from REGISTRO_CUIT and the numero_local and registro
            ' arguments, so the row's own contents never change which entry it belongs to.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@CODIGO_BANCO", drASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_BANCO)
            cmd.Parameters.AddWithValue("@CODIGO_SUCURSAL", drASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.CODIGO_SUCURSAL)
            cmd.Parameters.AddWithValue("@NOMBRE_BANCO", drASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NOMBRE_BANCO)
            cmd.Parameters.AddWithValue("@NUMERO_CUENTA", drASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.NUMERO_CUENTA)
            ' Item returns DBNull.Value for an empty amount, which AddWithValue sends as NULL; the
            ' typed properties on the other columns would instead throw StrongTypingException on
            ' DBNull.
            cmd.Parameters.AddWithValue("@IMPORTE", drASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.Item("IMPORTE"))
            cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", drASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS.RENGLON_IMPUTACION)
            cmd.ExecuteNonQuery()
         End Using
      Next

   End Sub

   Public Shared Sub DELETE(ByVal trs As SqlTransaction,
                            ByVal numero_local As Byte,
                            ByVal registro As Integer)

      ' Clears every transfer line of the entry; if none exist the statement simply affects zero
      ' rows.
      Using cmd As New SqlCommand("DELETE " & _
                                  "FROM ASIENTOS_TESORERIA_TRANSFERENCIAS_EGRESOS " & _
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
