''' <summary>
''' Creates the ENVIANDO_ASIENTOS_TESORERIA_CHEQUES_PROPIOS table, whose rows are keyed only by
''' REGISTRO_CUIT and REGISTRO with no NUMERO_LOCAL column, plus an index on that pair, all within
''' the caller's transaction.
''' </summary>
Public Class oENVIANDO_ASIENTOS_TESORERIA_CHEQUES_PROPIOS

   Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

    Dim sSQL = "CREATE TABLE ENVIANDO_ASIENTOS_TESORERIA_CHEQUES_PROPIOS " &
                "(REGISTRO_CUIT INTEGER NOT NULL, " &
                "REGISTRO INTEGER NOT NULL, " &
                "BANCO NVARCHAR(50), " &
                "NUMERO_CHEQUE NVARCHAR(20), " &
                "FECHA_EMISION DATE, " &
                "FECHA_COBRO DATE, " &
                "IMPORTE MONEY, " &
                "RENGLON_IMPUTACION SMALLINT)"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The index is not unique and the table has no primary key, so one REGISTRO may hold
        ' several cheque rows.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_ENVIANDO_ASIENTOS_TESORERIA_CHEQUES_PROPIOS_REGISTRO_CUIT_REGISTRO ON ENVIANDO_ASIENTOS_TESORERIA_CHEQUES_PROPIOS (REGISTRO_CUIT, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

End Class
