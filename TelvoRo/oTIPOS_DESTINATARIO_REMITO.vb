' Manages the table of delivery-note destination types: a customer, another warehouse, or internal
' consumption. CREATE creates the table within the caller's transaction and seeds it through
' INICIALIZA, which empties it and calls INSERT once per type. The two SELECT functions fetch the
' description or the comment for one type. Each opens a fresh connection built from the shared
' connection string, so neither needs a transaction.
Imports TelvoRo.mDB

Public Class oTIPOS_DESTINATARIO_REMITO

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        ' Comments here allow 512 characters, twice the 255 used by the price-update and
        ' cost-concept tables.
        Dim strSQL As String = "CREATE TABLE TIPOS_DESTINATARIO_REMITO " _
                               & "(TIPO TINYINT NOT NULL, " _
                               & "DESCRIPCION NVARCHAR(50), " _
                               & "COMENTARIOS NVARCHAR(512), " _
                               & "CONSTRAINT PK_TIPOS_DESTINATARIO_REMITO PRIMARY KEY (TIPO))"

        Using oCmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' TIPO is bound as a parameter here. A duplicate violates PK_TIPOS_DESTINATARIO_REMITO, and
    ''' the insert throws within trs.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As TiposDestinatarioRemitosVentaENUM,
                             descripcion As String, comentarios As String)

        Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_DESTINATARIO_REMITO (TIPO, DESCRIPCION, COMENTARIOS)" _
                                               & " VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)

            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            oCmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)

            oCmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(tipo As TiposDestinatarioRemitosVentaENUM) As String

        ' The enum joins the SQL text as its number. A type with value 2, for example, produces
        ' WHERE TIPO = 2.
        Dim strSQL As String = "SELECT DESCRIPCION FROM TIPOS_DESTINATARIO_REMITO WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)

                Dim reader As SqlClient.SqlDataReader = oCmd.ExecuteReader
                reader.Read()

                ' For an unknown TIPO, Read returns False and this line throws. A NULL description
                ' yields an empty string.
                SELECT_DESCRIPCION = reader.Item("descripcion").ToString

                reader.Close()

            End Using
        End Using
    End Function
    Public Shared Function SELECT_COMENTARIOS(tipo As TiposDestinatarioRemitosVentaENUM) As String

        Dim strSQL As String = "SELECT COMENTARIOS FROM TIPOS_DESTINATARIO_REMITO WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)

                Dim reader As SqlClient.SqlDataReader = oCmd.ExecuteReader
                reader.Read()

                ' Uses ordinal 0 because COMENTARIOS is the single column selected.
                SELECT_COMENTARIOS = reader.Item(0).ToString

                reader.Close()

            End Using
        End Using
    End Function

    ''' <summary>
    ''' Deletes before inserting, so the three rows can be reloaded without clashing on TIPO.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_DESTINATARIO_REMITO", trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INSERT(trs, TiposDestinatarioRemitosVentaENUM.Cliente, "CLIENTE",
               "Los artículos tiene como destino un cliente.")

        INSERT(trs, TiposDestinatarioRemitosVentaENUM.Almacen, "ALMACEN",
               "Los artículos se trasladan de almacen.")

        INSERT(trs, TiposDestinatarioRemitosVentaENUM.Consumo, "CONSUMO",
               "Los artículos son afectados al consumo interno.")

    End Sub

End Class
