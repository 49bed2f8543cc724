' Holds the TIPOS_INGRESOS_BRUTOS lookup table, mapping each TiposRegimenIngresosBrutosENUM code
' to a description, seeded with LOCAL and CONVENIO. CREATE runs the DDL and then INICIALIZA on the
' caller's transaction. INICIALIZA empties the table before inserting the two rows through INSERT.
' SELECT_DESCRIPCION reads one description by code over a separate connection.
Imports System.Data.SqlClient

Public Class oTIPOS_INGRESOS_BRUTOS
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "CREATE TABLE TIPOS_INGRESOS_BRUTOS " &
                "(" &
                "TIPO TINYINT NOT NULL, " &
                "DESCRIPCION NVARCHAR(50), " &
                "CONSTRAINT PK_TIPOS_INGRESOS_BRUTOS PRIMARY KEY (TIPO)" &
                ")"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposRegimenIngresosBrutosENUM, ByVal descripcion As String)
        Dim sql As String
        sql = "INSERT INTO TIPOS_INGRESOS_BRUTOS " &
            "(TIPO, DESCRIPCION) VALUES " &
            "(@TIPO, @DESCRIPCION)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' The parameter carries the enum's numeric value, which must fit the TINYINT key.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposRegimenIngresosBrutosENUM) As String
        Dim sql As String
        Dim descripcion As String
        ' Concatenation writes the code as a number, for example value 1 gives " WHERE TIPO = 1".
        sql = "SELECT DESCRIPCION FROM TIPOS_INGRESOS_BRUTOS" &
              " WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                ' NULL descriptions are returned as empty strings, and the lower-case column name
                ' resolves case-insensitively.
                descripcion = dr.Item("descripcion").ToString()
                dr.Close()
            End Using
        End Using
        Return descripcion
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "DELETE FROM TIPOS_INGRESOS_BRUTOS"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposRegimenIngresosBrutosENUM.Local, "LOCAL")
        ' The stored text is "CONVENIO", so SELECT_DESCRIPCION returns that rather than the enum
        ' member's name.
        INSERT(trs, TiposRegimenIngresosBrutosENUM.ConvenioMultilateral, "CONVENIO")
    End Sub
End Class
