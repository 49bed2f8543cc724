''' <summary>
''' Keeps a SQL Server lookup table that pairs each mTiposGeneral.TiposActualizacionStockENUM value
''' with a description and a longer comment. CREATE builds the table and immediately calls
''' INICIALIZA. INICIALIZA empties the table and writes the three fixed rows through INSERT. All
''' three run on the caller's transaction, so the caller decides whether to commit.
''' SELECT_DESCRIPCION and SELECT_COMENTARIOS read one column for a given value over their own
''' connection, outside that transaction.
''' </summary>
Public Class oTIPOS_ACTUALIZACION_STOCK

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = "CREATE TABLE TIPOS_ACTUALIZACION_STOCK (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(512), CONSTRAINT PK_TIPOS_ACTUALIZACION_STOCK PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeding inside the same transaction as the CREATE means the table and its rows are
        ' committed or rolled back together.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposActualizacionStockENUM, ByVal descripcion As String, ByVal comentarios As String)
        ' TIPO is a TINYINT primary key. The enum value must lie in 0–255 and must not already be
        ' present, or the insert fails.
        Dim SQL As String = "INSERT INTO TIPOS_ACTUALIZACION_STOCK (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposActualizacionStockENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The enum is joined into the text as its numeric value. A row for tipo must exist,
            ' because .Item is read without checking what Read returned.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_ACTUALIZACION_STOCK WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' The name lookup "descripcion" still finds the DESCRIPCION column, because
                    ' the reader falls back to a case-insensitive match.
                    R = .Item("descripcion").ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As mTiposGeneral.TiposActualizacionStockENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COMENTARIOS FROM TIPOS_ACTUALIZACION_STOCK WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    R = .Item(0).ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Deleting first lets INICIALIZA be rerun on a filled table without primary-key clashes.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_ACTUALIZACION_STOCK", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        oTIPOS_ACTUALIZACION_STOCK.INSERT(trs, mTiposGeneral.TiposActualizacionStockENUM.Nulo, "SIN CONFIGURAR", "Ingresar a parámetros y configurar.")
        oTIPOS_ACTUALIZACION_STOCK.INSERT(trs, mTiposGeneral.TiposActualizacionStockENUM.Actualizar, "ACTUALIZA", "El registro produce la actualización del Stock.")
        oTIPOS_ACTUALIZACION_STOCK.INSERT(trs, mTiposGeneral.TiposActualizacionStockENUM.NoActualizar, "NO ACTUALIZA", "El registro no producirá actualización del Stock.")
    End Sub

End Class
