''' <summary>
''' Creates the ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IVA table and a non-unique index on
''' REGISTRO_CUIT and REGISTRO in the caller's transaction; unlike its sibling tables it has no
''' RENGLON_IMPUTACION column, and FECHA is DATE, so no time of day is kept.
''' </summary>
Public Class oENVIANDO_ASIENTOS_TESORERIA_RETENCION_IVA

   Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

    Dim sSQL = "CREATE TABLE ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IVA " &
                "(REGISTRO_CUIT INTEGER NOT NULL, " &
                "REGISTRO INTEGER NOT NULL, " &
                "FECHA DATE, " &
                "CODIGO_REGIMEN SMALLINT, " &
                "NUMERO_CERTIFICADO NVARCHAR(16), " &
                "IMPORTE MONEY)"

        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IVA_REGISTRO_CUIT_REGISTRO ON ENVIANDO_ASIENTOS_TESORERIA_RETENCION_IVA (REGISTRO_CUIT, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

End Class
