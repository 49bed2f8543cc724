''' <summary>
''' Keeps a lookup table that pairs TiposCostoCuadrilleroENUM values with descriptions of up to 60
''' characters. CREATE issues the DDL and then INICIALIZA, which wipes the table and inserts four
''' rows through INSERT, all on the caller's transaction. SELECT_DESCRIPCION reads one description
''' by value over a separate connection from mDB.CADENA_CONEXION_SQLSERVER.
''' </summary>
Public Class oTIPOS_COSTO_CUADRILLERO

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = "CREATE TABLE TIPOS_COSTO_CUADRILLERO (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_CALCULO_COSTO_MATERIA_PRIMA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposCostoCuadrilleroENUM, ByVal descripcion As String)
        Dim SQL As String = "INSERT INTO TIPOS_COSTO_CUADRILLERO (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            ' The enum value is stored in a TINYINT key, so it must be within 0–255 and unique in
            ' the table.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposCostoCuadrilleroENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The numeric enum value is joined into the query. With no matching row, reading .Item
            ' throws instead of returning an empty string.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_COSTO_CUADRILLERO WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' A NULL DESCRIPCION comes back as an empty string through DBNull.ToString.
                    R = .Item(0).ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Because the DELETE and the four inserts share one transaction, the caller's rollback
        ' also restores any rows removed here.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_COSTO_CUADRILLERO", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposCostoCuadrilleroENUM.PagaComprador, "PAGA EL COMPRADOR")
        INSERT(trs, TiposCostoCuadrilleroENUM.PagaVendedor, "PAGA EL VENDEDOR")
        INSERT(trs, TiposCostoCuadrilleroENUM.Otro, "OTROS")
        INSERT(trs, TiposCostoCuadrilleroENUM.CLIENTE_CUADRILLERO_NO_CARGADO, "CUADRILLERO NO CARGADO EN EL ITEM")
    End Sub

End Class
