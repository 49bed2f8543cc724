' Creates, seeds and reads the TIPOS_ACTIVIDAD lookup table, which holds one row per
' TiposActividadENUM member keyed by its TINYINT code, with a description and comments. CREATE
' issues the DDL and then calls INICIALIZA, which deletes every row and re-adds the two seed rows
' through INSERT. All three run on the caller's SqlTransaction and its connection. The two SELECT
' functions open their own connection instead, so they are not part of that transaction, and each
' reads one column for the requested code.
Imports System.Data.SqlClient

Public Class oTIPOS_ACTIVIDAD
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "CREATE TABLE TIPOS_ACTIVIDAD " &
                "(" &
                "TIPO TINYINT NOT NULL, " &
                "DESCRIPCION NVARCHAR(50), " &
                "COMENTARIOS NVARCHAR(255), " &
                "CONSTRAINT PK_TIPOS_ACTIVIDAD PRIMARY KEY (TIPO)" &
                ")"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeding inside the transaction that ran the DDL means a rollback drops the table and its
        ' rows together.
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposActividadENUM, ByVal descripcion As String, ByVal comentarios As String)
        Dim sql As String
        sql = "INSERT INTO TIPOS_ACTIVIDAD " &
            "(TIPO, DESCRIPCION, COMENTARIOS) VALUES " &
            "(@TIPO, @DESCRIPCION, @COMENTARIOS)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' The enum's numeric value goes into the TINYINT key, so members stored here must lie
            ' in 0 to 255, and inserting a code twice fails on PK_TIPOS_ACTIVIDAD.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposActividadENUM) As String
        Dim sql As String
        Dim descripcion As String
        ' Visual Basic's & turns the enum into its number, so a member whose value is 2 produces
        ' "... WHERE TIPO = 2".
        sql = "SELECT DESCRIPCION FROM TIPOS_ACTIVIDAD" &
              " WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                descripcion = dr.Item("descripcion").ToString()
                dr.Close()
            End Using
        End Using
        Return descripcion
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As TiposActividadENUM) As String
        Dim sql As String
        Dim comentarios As String
        sql = "SELECT COMENTARIOS FROM TIPOS_ACTIVIDAD" &
              " WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                ' The column is taken by position because it is the only one selected; a NULL
                ' comment comes back as an empty string.
                comentarios = dr.Item(0).ToString()
                dr.Close()
            End Using
        End Using
        Return comentarios
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        ' Deleting first lets INICIALIZA run again on a filled table without the seed inserts
        ' hitting the primary key.
        sql = "DELETE FROM TIPOS_ACTIVIDAD"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposActividadENUM.PorMenorYotras, "POR MENOR U OTRAS EXCEPTO POR MAYOR", "Para puntos de venta al por menor o aquellas que tienen actividad única.")
        INSERT(trs, TiposActividadENUM.PorMayor, "POR MAYOR", "Para puntos de venta que facturan al por mayor.")
    End Sub
End Class
