''' <summary>
''' Keeps a lookup table that pairs TiposLiquidacionMateriaPrimaENUM values with descriptions of up
''' to 60 characters. CREATE builds it and then calls INICIALIZA within the caller's transaction.
''' INICIALIZA empties the table and writes three rows through INSERT. SELECT_DESCRIPCION reads one
''' description back over its own connection from mDB.CADENA_CONEXION_SQLSERVER.
''' </summary>
Public Class oTIPOS_LIQUIDACION_MATERIA_PRIMA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim SQL As String = "CREATE TABLE TIPOS_LIQUIDACION_MATERIA_PRIMA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_LIQUIDACION_MATERIA_PRIMA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeding inside the CREATE's transaction means the table cannot be committed without its
        ' rows.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposLiquidacionMateriaPrimaENUM, ByVal descripcion As String)
        Dim SQL As String = "INSERT INTO TIPOS_LIQUIDACION_MATERIA_PRIMA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)"
        Using cmd As New SqlClient.SqlCommand(SQL, trs.Connection, trs)
            ' TIPO is a TINYINT primary key, so each enum value must fit 0–255 and appear only
            ' once.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposLiquidacionMateriaPrimaENUM) As String
        Dim R As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' The enum is concatenated as its number. With no matching row, reading .Item throws
            ' rather than yielding an empty string.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_LIQUIDACION_MATERIA_PRIMA WHERE TIPO = " & tipo, cnn)
                With cmd.ExecuteReader
                    .Read()
                    ' Column 0 is DESCRIPCION. A NULL value becomes an empty string.
                    R = .Item(0).ToString
                    .Close()
                End With
            End Using
        End Using
        Return R
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Deleting first lets the seed be reapplied without duplicate keys. A failure in any of
        ' the three inserts leaves the rollback to the caller.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_LIQUIDACION_MATERIA_PRIMA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposLiquidacionMateriaPrimaENUM.LiquidacionProducto, "LIQUIDACION DE COMPRA")
        INSERT(trs, TiposLiquidacionMateriaPrimaENUM.FacturaProveedor, "FACTURA PROVEEDOR")
        INSERT(trs, TiposLiquidacionMateriaPrimaENUM.RINDE_SEGUN_VENTA, "RINDE SEGUN VENTA")
    End Sub

End Class
