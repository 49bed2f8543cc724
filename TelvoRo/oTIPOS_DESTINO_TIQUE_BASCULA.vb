' Creates and seeds TIPOS_DESTINO_TIQUE_BASCULA, a two-column lookup of
' TiposDestinoTiqueBasculaENUM codes and their descriptions, with no comments column. CREATE runs
' on the caller's transaction and finishes by calling INICIALIZA, which clears the table and
' inserts three rows through INSERT. SELECT_DESCRIPCION reads one description by code over its own
' connection.
Imports System.Data.SqlClient


Public Class oTIPOS_DESTINO_TIQUE_BASCULA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "CREATE TABLE TIPOS_DESTINO_TIQUE_BASCULA ( 
          TIPO TINYINT NOT NULL,  
          DESCRIPCION NVARCHAR(60),  
          CONSTRAINT PK_TIPOS_DESTINO_TIQUE_BASCULA PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposDestinoTiqueBasculaENUM, ByVal descripcion As String)
        Dim sql As String
        sql = "INSERT INTO TIPOS_DESTINO_TIQUE_BASCULA " &
              "(TIPO, DESCRIPCION) VALUES " &
              "(@TIPO, @DESCRIPCION)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' The enum goes in as its number, which has to fit the TINYINT key, 0 to 255.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposDestinoTiqueBasculaENUM) As String
        Dim sql As String
        Dim descripcion As String
        ' For a member with value 3, the statement becomes "SELECT DESCRIPCION ... WHERE TIPO =
        ' 3".
        sql = "SELECT DESCRIPCION FROM TIPOS_DESTINO_TIQUE_BASCULA WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                ' Column 0 is DESCRIPCION, the only column selected, and a NULL description comes
                ' back as an empty string.
                descripcion = dr.Item(0).ToString()
                dr.Close()
            End Using
        End Using
        Return descripcion
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        ' The delete makes INICIALIZA rerunnable; without it, the inserts below would collide with
        ' existing keys.
        sql = "DELETE FROM TIPOS_DESTINO_TIQUE_BASCULA"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposDestinoTiqueBasculaENUM.Cliente, "CLIENTE")
        INSERT(trs, TiposDestinoTiqueBasculaENUM.Almacen, "ALMACEN")
        INSERT(trs, TiposDestinoTiqueBasculaENUM.Consumo, "CONSUMO")
    End Sub
End Class
