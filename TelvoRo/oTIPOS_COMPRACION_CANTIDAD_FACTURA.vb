''' <summary>
''' Keeps a two-row lookup table that pairs mTiposGeneral.TiposComparacionCantidadFacturaENUM values
''' with descriptions of up to 60 characters. CREATE runs the DDL and then INICIALIZA, both on the
''' caller's transaction. INICIALIZA clears the table and reinserts the fixed rows through INSERT.
''' SELECT_DESCRIPCION opens its own connection from mDB.CADENA_CONEXION_SQLSERVER and returns the
''' text for one value.
''' </summary>
Public Class oTIPOS_COMPRACION_CANTIDAD_FACTURA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = "CREATE TABLE TIPOS_COMPRACION_CANTIDAD_FACTURA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_COMPRACION_CANTIDAD_FACTURA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' The seeding shares the CREATE's transaction, so the new table never commits without its
        ' two rows.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposComparacionCantidadFacturaENUM, ByVal descripcion As String)
        Dim SQL As String = "INSERT INTO TIPOS_COMPRACION_CANTIDAD_FACTURA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            ' TIPO is TINYINT, so the enum value has to fall within 0–255.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposComparacionCantidadFacturaENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_COMPRACION_CANTIDAD_FACTURA WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' Column 0 is DESCRIPCION, the only column selected. A NULL description comes
                    ' back as an empty string, since DBNull.ToString yields "".
                    R = .Item(0).ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Clearing the table first keeps a rerun from colliding with the existing primary keys.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_COMPRACION_CANTIDAD_FACTURA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        oTIPOS_COMPRACION_CANTIDAD_FACTURA.INSERT(trs, mTiposGeneral.TiposComparacionCantidadFacturaENUM.Excluido, "EXCLUIDO")
        oTIPOS_COMPRACION_CANTIDAD_FACTURA.INSERT(trs, mTiposGeneral.TiposComparacionCantidadFacturaENUM.Incluido, "INCLUIDO")
    End Sub

End Class
