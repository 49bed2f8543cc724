' Stores at most one "other" withholding record per treasury entry: type, withheld amount,
' certificate number and imputation row. The clustered primary key on REGISTRO_CUIT, local number
' and registro is what enforces the single row. CREATE, INSERT and DELETE all run on the caller's
' transaction, and INSERT reads its rows from the matching table inside the whole DataSet it
' receives.
Imports System.Data.SqlClient

Public Class oASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)

      Dim sQuery As String

      ' The primary key is the same triple that every row of an entry shares, so a second row for
      ' the same entry is rejected by the server.
      sQuery = "CREATE TABLE ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS (" & _
           "REGISTRO_CUIT INT NOT NULL, " & _
           "NUMERO_LOCAL TINYINT NOT NULL, " & _
           "REGISTRO INT NOT NULL, " & _
           "TIPO TINYINT," & _
           "IMPORTE_RETENIDO MONEY, " & _
           "NUMERO_CERTIFICADO INT, " & _
           "RENGLON_IMPUTACION SMALLINT," & _
           "CONSTRAINT PK_ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"

      Using cmd As New SqlCommand(sQuery, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub


   Public Shared Sub INSERT(ByVal trs As SqlTransaction, _
                            ByVal numero_local As Byte, _
                            ByVal registro As Integer, _
                            ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA)

      ' Every row gets the same key, so a table with two rows fails on the second insert with a
      ' key violation; an entry already stored must be removed with DELETE before inserting again.
      For Each drASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROSRow In dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS
         Using cmd As New SqlCommand("INSERT INTO " & _
                                     "ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS (" & _
                                     "REGISTRO_CUIT, " & _
                                     "NUMERO_LOCAL, " & _
                                     "REGISTRO, " & _
                                     "TIPO," & _
                                     "IMPORTE_RETENIDO, " & _
                                     "NUMERO_CERTIFICADO, " & _
                                     "RENGLON_IMPUTACION) VALUES (" & _
                                     "@REGISTRO_CUIT, " & _
                                     "@NUMERO_LOCAL, " & _
                                     "@REGISTRO, " & _
                                     "@TIPO," & _
                                     "@IMPORTE_RETENIDO, " & _
                                     "@NUMERO_CERTIFICADO, " & _
                                     "@RENGLON_IMPUTACION)", trs.Connection, trs)
            ' REGISTRO_CUIT supplies the first key column; numero_local and registro come from the
            ' caller, not from the row.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' All four data columns are read through typed properties, which throw
            ' StrongTypingException if the row holds DBNull, even though the table columns accept
            ' NULL.
            cmd.Parameters.AddWithValue("@TIPO", drASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.TIPO)
            cmd.Parameters.AddWithValue("@IMPORTE_RETENIDO", drASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.IMPORTE_RETENIDO)
            cmd.Parameters.AddWithValue("@NUMERO_CERTIFICADO", drASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.NUMERO_CERTIFICADO)
            cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", drASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS.RENGLON_IMPUTACION)
            cmd.ExecuteNonQuery()
         End Using
      Next

   End Sub

   Public Shared Sub DELETE(ByVal trs As SqlTransaction, _
                            ByVal numero_local As Byte, _
                            ByVal registro As Integer)

      ' Deletes zero or one row, given the primary key; no match is not an error.
      Using cmd As New SqlCommand("DELETE " & _
                                  "FROM ASIENTOS_TESORERIA_RETENCION_PRACTICADA_OTROS " & _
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
