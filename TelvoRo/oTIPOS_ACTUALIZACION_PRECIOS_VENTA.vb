' Maintains the lookup table of the ways a sale price can be updated, each with a short name and
' an explanatory comment. CREATE runs the DDL on the caller's transaction and then seeds the table
' through INICIALIZA. INICIALIZA clears the table and adds the standard rows through INSERT.
' SELECT_DESCRIPCION and SELECT_COMENTARIOS each open their own connection from the shared
' connection string and read one column for a given type, apart from any transaction.
Imports TelvoRo.mDB

Public Class oTIPOS_ACTUALIZACION_PRECIOS_VENTA

    ''' <summary>
    ''' The table must not exist yet. The DDL and the seeding share trs, so rolling back leaves
    ''' neither behind.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim strSQL As String = "CREATE TABLE TIPOS_ACTUALIZACION_PRECIOS_VENTA " _
                               & "(TIPO TINYINT NOT NULL, " _
                               & "DESCRIPCION NVARCHAR(50), " _
                               & "COMENTARIOS NVARCHAR(255), " _
                               & "CONSTRAINT PK_TIPOS_ACTUALIZACION_PRECIOS_VENTA PRIMARY KEY (TIPO))"

        Using oCmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' A TIPO that is already present breaks the primary key. A DESCRIPCION over 50 characters or a
    ''' COMENTARIOS over 255 is rejected by the column size. Either failure throws inside trs.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As TiposActualizacionPrecioVentaENUM,
                             descripcion As String, comentarios As String)

        Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_ACTUALIZACION_PRECIOS_VENTA (TIPO, DESCRIPCION, COMENTARIOS)" _
                                               & " VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)

            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            oCmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)

            oCmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(tipo As TiposActualizacionPrecioVentaENUM) As String

        ' The enum joins the SQL text as its number. A type with value 1, for example, gives WHERE
        ' TIPO = 1.
        Dim strSQL As String = "SELECT DESCRIPCION FROM TIPOS_ACTUALIZACION_PRECIOS_VENTA WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)

                Dim reader As SqlClient.SqlDataReader = oCmd.ExecuteReader
                ' When no row has this TIPO, Read returns False and the Item access below throws
                ' InvalidOperationException.
                reader.Read()

                ' The lowercase name still finds DESCRIPCION, because the reader falls back to a
                ' case-insensitive name match. A NULL value comes back as an empty string through
                ' DBNull.ToString.
                SELECT_DESCRIPCION = reader.Item("descripcion").ToString

                reader.Close()

            End Using
        End Using
    End Function
    Public Shared Function SELECT_COMENTARIOS(tipo As TiposActualizacionPrecioVentaENUM) As String

        Dim strSQL As String = "SELECT COMENTARIOS FROM TIPOS_ACTUALIZACION_PRECIOS_VENTA WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)

                Dim reader As SqlClient.SqlDataReader = oCmd.ExecuteReader
                reader.Read()

                ' Ordinal 0 is the only column selected, COMENTARIOS. A NULL comment reads as an
                ' empty string.
                SELECT_COMENTARIOS = reader.Item(0).ToString

                reader.Close()

            End Using
        End Using
    End Function


    ''' <summary>
    ''' Deleting every row first makes the seeding repeatable, since inserting a TIPO that is still
    ''' present would violate the primary key.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_ACTUALIZACION_PRECIOS_VENTA", trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INSERT(trs, TiposActualizacionPrecioVentaENUM.Interactivo, "INTERACTIVO", "La actualización la raliza manualmente el usuario.")
        INSERT(trs, TiposActualizacionPrecioVentaENUM.Desatendido, "DESATENDIDO", "El precio se actualiza automáticamente basado en el precio de compra y los parámetros de utilidad y diferencial.")

    End Sub

End Class
