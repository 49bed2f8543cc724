' Creates and seeds the table of INYM operator types, from producer through miller to an
' unregulated catch-all. CREATE builds the table in the caller's transaction and then runs
' INICIALIZA, which clears it and inserts seven rows through INSERT. This class offers no lookup
' method.
Imports TelvoRo.mDB

Public Class oTIPOS_OPERADOR_INYM

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)


        Dim strSQL As String = "CREATE TABLE TIPOS_OPERADOR_INYM " _
                               & "(TIPO TINYINT NOT NULL, " _
                               & "DESCRIPCION NVARCHAR(40), " _
                               & "CONSTRAINT PK_TIPOS_OPERADOR_INYM PRIMARY KEY (TIPO))"


        Using oCmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' Both values are bound as parameters. A repeated TIPO, or a description over 40 characters,
    ''' makes the insert fail within trs.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As TiposOperadorINYM,
                             descripcion As String)

        Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_OPERADOR_INYM (TIPO, DESCRIPCION)" _
                                               & " VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)

            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)

            oCmd.ExecuteNonQuery()

        End Using

    End Sub


    ''' <summary>
    ''' Deleting first avoids primary key clashes when this is rerun on a table that is already
    ''' seeded.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_OPERADOR_INYM", trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INSERT(trs, TiposOperadorINYM.Productor, "PRODUCTOR")
        INSERT(trs, TiposOperadorINYM.AcopiadorHojaVerde, "ACOPIADOR DE HOJA VERDE")
        INSERT(trs, TiposOperadorINYM.Intermediario, "INTERMEDIARIO")
        ' This description is exactly 40 characters, the full width of DESCRIPCION, so narrowing
        ' that column would make seeding fail.
        INSERT(trs, TiposOperadorINYM.PrestadorServicioCosechaFlete, "PRESTADOR DE SERVICIO DE COSECHA Y FLETE")
        INSERT(trs, TiposOperadorINYM.Secador, "SECADOR")
        INSERT(trs, TiposOperadorINYM.MolineroFraccionador, "MOLINERO FRACCIONADOR")
        INSERT(trs, TiposOperadorINYM.OtrosNoRegulados, "OTROS NO REGULADOS")

    End Sub

End Class
