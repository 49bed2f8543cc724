''' <summary>
''' Creates the ENVIANDO_ASIENTOS_TESORERIA_TARJETAS_DEBITO table, keyed by REGISTRO_CUIT and
''' REGISTRO with no primary key, plus a non-unique index on that pair, inside the caller's
''' transaction.
''' </summary>
Public Class oENVIANDO_ASIENTOS_TESORERIA_TARJETAS_DEBITO

   Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

    ' NUMERO_CUPON is text, so leading zeros in a coupon number survive storage.
    Dim sSQL = "CREATE TABLE ENVIANDO_ASIENTOS_TESORERIA_TARJETAS_DEBITO " &
                "(REGISTRO_CUIT INTEGER NOT NULL, " &
                "REGISTRO INTEGER NOT NULL, " &
                "NOMBRE NVARCHAR(50), " &
                "NUMERO_CUPON NVARCHAR(20), " &
                "IMPORTE MONEY, " &
                "RENGLON_IMPUTACION SMALLINT)"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_ENVIANDO_ASIENTOS_TESORERIA_TARJETAS_DEBITO_REGISTRO_CUIT_REGISTRO ON ENVIANDO_ASIENTOS_TESORERIA_TARJETAS_DEBITO (REGISTRO_CUIT, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

End Class
