''' <summary>
''' Creates, seeds and reads TIPOS_CREDITO_FISCAL_IVA, which maps SMALLINT codes to descriptions.
''' CREATE builds the table on the caller's transaction and calls
''' INICIALIZA_TIPOS_CREDITO_FISCAL_IVAS, which empties it and inserts codes 1 to 6. The description
''' lookup runs on a connection of its own.
''' </summary>
Public Class oTIPOS_CREDITO_FISCAL_IVA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sCmd As String
        ' TIPO is SMALLINT here rather than TINYINT, which matches the Int16 taken by the insert
        ' and the lookup.
        sCmd = "CREATE TABLE TIPOS_CREDITO_FISCAL_IVA (TIPO SMALLINT NOT NULL, DESCRIPCION NVARCHAR(80), " & _
               "CONSTRAINT PK_TIPOS_CREDITO_FISCAL_IVA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sCmd, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA_TIPOS_CREDITO_FISCAL_IVAS(trs)
    End Sub
    Public Shared Sub INSERT_TIPOS_CREDITO_FISCAL_IVA(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As Int16, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CREDITO_FISCAL_IVA (TIPO, DESCRIPCION) " & _
                                             "VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_TIPO_CREDITO_FISCAL_IVA_DESCRIPCION(ByVal tipo As Int16) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            ' The code is passed as the @TIPO parameter rather than written into the SQL text.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_CREDITO_FISCAL_IVA WHERE TIPO = @TIPO", cn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' An unknown code or a NULL description gives "" instead of an error; for example,
                ' 3 gives "PRESTACION DE SERVICIOS" and 7 gives "".
                If dr.Read Then
                    sRet = dr.Item(0).ToString
                Else
                    sRet = ""
                End If
            End Using
        End Using
        Return sRet
    End Function

    Public Shared Sub INICIALIZA_TIPOS_CREDITO_FISCAL_IVAS(ByVal trs As SqlClient.SqlTransaction)
        ' Deleting first lets the seed run again on a filled table without key clashes, and it
        ' removes any code outside 1 to 6.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CREDITO_FISCAL_IVA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT_TIPOS_CREDITO_FISCAL_IVA(trs, 1, "COMPRA DE BIENES EN EL MERCADO LOCAL (ECXEPTO BIENES DE USO)")
        INSERT_TIPOS_CREDITO_FISCAL_IVA(trs, 2, "LOCACIONES")
        INSERT_TIPOS_CREDITO_FISCAL_IVA(trs, 3, "PRESTACION DE SERVICIOS")
        INSERT_TIPOS_CREDITO_FISCAL_IVA(trs, 4, "INVERSIONES DE BIENES DE USO")
        INSERT_TIPOS_CREDITO_FISCAL_IVA(trs, 5, "COMPRA DE BIENES USADOS A CONSUMIDORES FINALES")
        INSERT_TIPOS_CREDITO_FISCAL_IVA(trs, 6, "OTROS CONCEPTOS")

    End Sub


End Class
