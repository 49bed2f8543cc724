' Maintains the TIPOS_ACTUALIZACION_PRECIOS_COMPRA lookup table, mapping each
' TiposActualizacionPrecioCompraENUM code to a description and an explanatory comment. CREATE runs
' the DDL on the caller's transaction and immediately calls INICIALIZA, which clears the table and
' inserts the two seed rows through INSERT. SELECT_DESCRIPCION and SELECT_COMENTARIOS each open a
' separate connection built from mDB.CADENA_CONEXION_SQLSERVER and read a single column for one
' code.
Imports System.Data.SqlClient

Public Class oTIPOS_ACTUALIZACION_PRECIOS_COMPRA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "CREATE TABLE TIPOS_ACTUALIZACION_PRECIOS_COMPRA " &
                "(" &
                "TIPO TINYINT NOT NULL, " &
                "DESCRIPCION NVARCHAR(50), " &
                "COMENTARIOS NVARCHAR(255), " &
                "CONSTRAINT PK_TIPOS_ACTUALIZACION_PRECIOS_COMPRA PRIMARY KEY (TIPO)" &
                ")"
        ' The command must carry trs as well as its connection, because SqlClient refuses to run a
        ' command on a connection with an open transaction unless the command is enlisted in it.
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposActualizacionPrecioCompraENUM, ByVal descripcion As String, ByVal comentarios As String)
        Dim sql As String
        sql = "INSERT INTO TIPOS_ACTUALIZACION_PRECIOS_COMPRA " &
            "(TIPO, DESCRIPCION, COMENTARIOS) VALUES " &
            "(@TIPO, @DESCRIPCION, @COMENTARIOS)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' AddWithValue infers the parameter type from the enum's underlying type, and SQL
            ' Server narrows the value to TINYINT on insert.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposActualizacionPrecioCompraENUM) As String
        Dim sql As String
        Dim descripcion As String
        sql = "SELECT DESCRIPCION FROM TIPOS_ACTUALIZACION_PRECIOS_COMPRA" &
              " WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                ' The name is given in lower case; SqlDataReader falls back to a case-insensitive
                ' match, so it still finds the DESCRIPCION column.
                descripcion = dr.Item("descripcion").ToString()
                dr.Close()
            End Using
        End Using
        Return descripcion
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As TiposActualizacionPrecioCompraENUM) As String
        Dim sql As String
        Dim comentarios As String
        sql = "SELECT COMENTARIOS FROM TIPOS_ACTUALIZACION_PRECIOS_COMPRA" &
              " WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                ' Read is called once, since the primary key on TIPO allows at most one matching
                ' row.
                dr.Read()
                comentarios = dr.Item(0).ToString()
                dr.Close()
            End Using
        End Using
        Return comentarios
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "DELETE FROM TIPOS_ACTUALIZACION_PRECIOS_COMPRA"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' Rows are removed before the inserts so the fixed codes can be written again without
            ' duplicate-key errors.
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposActualizacionPrecioCompraENUM.Interactivo, "INTERACTIVO", "La actualización la raliza manualmente el usuario.")
        INSERT(trs, TiposActualizacionPrecioCompraENUM.Desatendido, "DESATENDIDO", "El precio se actualiza automáticamente en cada compra con el precio reciente.")
    End Sub
End Class
