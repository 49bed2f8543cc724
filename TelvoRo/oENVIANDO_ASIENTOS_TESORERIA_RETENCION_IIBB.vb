''' <summary>
''' Stores the RETENCION_IIBB lines of a treasury entry in
''' ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IIBB, keyed by REGISTRO_CUIT and REGISTRO only. CREATE
''' builds the table and a non-unique index on that pair. INSERT copies the rows of the dataset's
''' ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB table under one REGISTRO, and DELETE clears them. With
''' no primary key, calling INSERT twice for the same REGISTRO stores every line twice, so replacing
''' lines needs DELETE first in the same transaction.
''' </summary>
Public Class oENVIANDO_ASIENTOS_TESORERIA_RETENCION_IIBB

#Region "Create"

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim sSQL As String

        ' NUMERO_SUCURSAL and NUMERO_CONSTANCIA are text columns, so leading zeros in them are
        ' kept exactly as entered.
        sSQL = "CREATE TABLE ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IIBB " &
               "(REGISTRO_CUIT INTEGER NOT NULL, " &
               "REGISTRO INTEGER NOT NULL, " &
               "FECHA DATETIME, " &
               "CODIGO_JURISDICCION SMALLINT, " &
               "NUMERO_SUCURSAL NVARCHAR(5), " &
                "NUMERO_CONSTANCIA NVARCHAR(16), " &
                "IMPORTE MONEY, " &
               "RENGLON_IMPUTACION SMALLINT)"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IIBB ON ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IIBB (REGISTRO_CUIT, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

#End Region

    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, registro As Integer, dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA)

        ' Only this one table of the dataset is read, with REGISTRO taken from the argument. An
        ' empty table writes nothing, and a DBNull column makes its typed property throw
        ' StrongTypingException, which stops the loop with earlier rows still pending in the
        ' transaction.
        For Each ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow In dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBB

            Using cmd As New SqlClient.SqlCommand("INSERT 
                                      INTO ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IIBB (
                                      REGISTRO_CUIT, 
                                      REGISTRO, 
                                      FECHA, 
                                      CODIGO_JURISDICCION, 
                                      NUMERO_SUCURSAL, 
                                      NUMERO_CONSTANCIA, 
                                      IMPORTE,
                                      RENGLON_IMPUTACION
                                      ) VALUES (
                                      @REGISTRO_CUIT, 
                                      @REGISTRO, 
                                      @FECHA, 
                                      @CODIGO_JURISDICCION, 
                                      @NUMERO_SUCURSAL, 
                                      @NUMERO_CONSTANCIA, 
                                      @IMPORTE,
                                      @RENGLON_IMPUTACION)", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@FECHA", ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow.FECHA)
                cmd.Parameters.AddWithValue("@CODIGO_JURISDICCION", ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow.CODIGO_JURISDICCION)
                cmd.Parameters.AddWithValue("@NUMERO_SUCURSAL", ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow.NUMERO_SUCURSAL)
                cmd.Parameters.AddWithValue("@NUMERO_CONSTANCIA", ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow.NUMERO_CONSTANCIA)
                cmd.Parameters.AddWithValue("@IMPORTE", ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow.IMPORTE)
                cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", ASIENTOS_TESORERIA_RETENCION_SUFRIDA_IIBBRow.RENGLON_IMPUTACION)
                cmd.ExecuteNonQuery()
            End Using

        Next

    End Sub

    ''' <summary>
    ''' Deletes every line for the REGISTRO under the current company; zero matching rows is not an
    ''' error.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, registro As Integer)

        Using cmd As New SqlClient.SqlCommand("DELETE FROM ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IIBB WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

End Class
