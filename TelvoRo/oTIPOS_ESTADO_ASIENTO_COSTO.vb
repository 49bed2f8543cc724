''' <summary>
''' Keeps a lookup table that pairs mTiposGeneral.TiposEstadoAsientoCostoENUM values with a short
''' description and a comment of up to 512 characters. CREATE creates the table and hands the same
''' transaction to INICIALIZA. INICIALIZA deletes every row and inserts the two fixed states through
''' INSERT. Nothing is committed here; that is left to the owner of the transaction. The two SELECT
''' functions each open their own connection and return one column for a given state.
''' </summary>
Public Class oTIPOS_ESTADO_ASIENTO_COSTO

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = "CREATE TABLE TIPOS_ESTADO_ASIENTO_COSTO (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(512), CONSTRAINT PK_TIPOS_REGISTRACION_COSTOS PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Running the seed inside the CREATE's transaction keeps the table from ever being
        ' committed empty.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposEstadoAsientoCostoENUM, ByVal descripcion As String, ByVal comentarios As String)
        Dim SQL As String = "INSERT INTO TIPOS_ESTADO_ASIENTO_COSTO (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            ' TIPO is a TINYINT primary key, so a value outside 0–255, or one already stored,
            ' makes ExecuteNonQuery throw.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposEstadoAsientoCostoENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The enum enters the text as its numeric value. The row must exist, because Read's
            ' result is not checked before .Item is used.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_ESTADO_ASIENTO_COSTO WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' The lookup by name works despite the lower case, since the reader retries
                    ' the column name case-insensitively.
                    R = .Item("descripcion").ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As mTiposGeneral.TiposEstadoAsientoCostoENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COMENTARIOS FROM TIPOS_ESTADO_ASIENTO_COSTO WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' Index 0 is COMENTARIOS, the only selected column. A NULL comment yields an
                    ' empty string.
                    R = .Item(0).ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Emptying first lets INICIALIZA reset the table at any time without duplicate-key errors.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_ESTADO_ASIENTO_COSTO", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        oTIPOS_ESTADO_ASIENTO_COSTO.INSERT(trs, mTiposGeneral.TiposEstadoAsientoCostoENUM.Activo, "ACTIVO", "Se incluye en el cómputo de costos.")
        oTIPOS_ESTADO_ASIENTO_COSTO.INSERT(trs, mTiposGeneral.TiposEstadoAsientoCostoENUM.Anulado, "ANULADO", "El cómputo del costo fue excluido del cómputo de costos.")
    End Sub

End Class
