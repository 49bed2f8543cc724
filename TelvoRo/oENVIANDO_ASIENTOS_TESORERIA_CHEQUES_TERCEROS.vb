''' <summary>
''' Creates the ENVIANDO_ASIENTOS_TESORERIA_CHEQUES_TERCEROS table, whose rows are keyed by
''' REGISTRO_CUIT and REGISTRO with no NUMERO_LOCAL column and carry a HABILITADO_PARA_PAGO bit,
''' plus an index on that pair, within the caller's transaction.
''' </summary>
Public Class oENVIANDO_ASIENTOS_TESORERIA_CHEQUES_TERCEROS

   Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

    Dim sSQL = "CREATE TABLE ENVIANDO_ASIENTOS_TESORERIA_CHEQUES_TERCEROS " &
                "(REGISTRO_CUIT INTEGER NOT NULL, " &
                "REGISTRO INTEGER NOT NULL, " &
                "NOMBRE NVARCHAR(50), " &
                "BANCO NVARCHAR(50), " &
                "NUMERO_CHEQUE NVARCHAR(20), " &
                "FECHA_EMISION DATE, " &
                "FECHA_COBRO DATE, " &
                "IMPORTE MONEY, " &
                "HABILITADO_PARA_PAGO BIT, " &
                "RENGLON_IMPUTACION SMALLINT)"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The index is not unique and no primary key exists, so several cheque rows per REGISTRO
        ' are allowed.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_ENVIANDO_ASIENTOS_TESORERIA_CHEQUES_TERCEROS_REGISTRO_CUIT_REGISTRO ON ENVIANDO_ASIENTOS_TESORERIA_CHEQUES_TERCEROS (REGISTRO_CUIT, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

End Class
