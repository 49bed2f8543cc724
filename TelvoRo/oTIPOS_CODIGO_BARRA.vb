' Holds the barcode kinds table, with a normal entry and a weighable PLU entry. CREATE builds the
' table on the caller's transaction and hands off to INICIALIZA, which resets and seeds it through
' INSERT. SELECT_DESCRIPCION reads a name back on a separate connection.
Imports TelvoRo.mDB

Public Class oTIPOS_CODIGO_BARRA

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim strSQL As String = "CREATE TABLE TIPOS_CODIGO_BARRA " _
                               & "(TIPO TINYINT NOT NULL, " _
                               & "DESCRIPCION NVARCHAR(60), " _
                               & "CONSTRAINT PK_TIPOS_CODIGO_BARRA PRIMARY KEY (TIPO))"

        Using oCmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' TIPO goes into the SQL text as its numeric value, while the description is bound as a
    ''' parameter. A null description is stored as an empty string, so this method never writes NULL
    ''' to DESCRIPCION.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As TiposCodigoBarraENUM, descripcion As String)

        Dim strSQL As String = "INSERT INTO TIPOS_CODIGO_BARRA (TIPO, DESCRIPCION) VALUES (" & tipo & ", @DESCRIPCION)"


        Using oCmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
            oCmd.Parameters.AddWithValue("@DESCRIPCION", If(descripcion, String.Empty))
            oCmd.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(tipo As TiposCodigoBarraENUM) As String

        Dim strSQL As String = "SELECT DESCRIPCION FROM TIPOS_CODIGO_BARRA WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)

                Dim reader As SqlClient.SqlDataReader = oCmd.ExecuteReader
                ' When no row has this TIPO, Read returns False and reading Item(0) throws. A NULL
                ' description would read as an empty string.
                reader.Read()

                SELECT_DESCRIPCION = reader.Item(0).ToString

                reader.Close()

            End Using
        End Using
    End Function


    ''' <summary>
    ''' Clears the table before seeding, so it can be rerun without breaking the primary key on
    ''' TIPO.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CODIGO_BARRA", trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INSERT(trs, TiposCodigoBarraENUM.Normal, "NORMAL")
        INSERT(trs, TiposCodigoBarraENUM.Pesable, "PESABLE PLU")

    End Sub

End Class
