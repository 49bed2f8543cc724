' Manages TIPOS_FORMATO_IMPRESION_FE, a lookup of TiposFormatoImpresionFEENUM codes and
' descriptions seeded with two rows, HOJA LISA A4 and TIQUE. CREATE runs the DDL on the caller's
' transaction, and then INICIALIZA clears and refills the table through INSERT on that same
' transaction. SELECT_DESCRIPCION returns one description per code using its own connection.
Imports System.Data.SqlClient

Public Class oTIPOS_FORMATO_IMPRESION_FE
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        ' The constraint is named PK_TTIPOS_FORMATO_IMPRESION_FE, so any statement that refers to
        ' it by name must use that spelling.
        sql = "CREATE TABLE TIPOS_FORMATO_IMPRESION_FE (
         TIPO TINYINT NOT NULL, 
         DESCRIPCION NVARCHAR(50), 
         CONSTRAINT PK_TTIPOS_FORMATO_IMPRESION_FE PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposFormatoImpresionFEENUM, ByVal descripcion As String)
        Dim sql As String
        sql = "INSERT INTO TIPOS_FORMATO_IMPRESION_FE " &
              "(TIPO, DESCRIPCION) VALUES " &
              "(@TIPO, @DESCRIPCION)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposFormatoImpresionFEENUM) As String
        Dim sql As String
        Dim descripcion As String
        ' Here the code is bound as @TIPO rather than joined into the text, so the statement
        ' string is the same for every code.
        sql = "SELECT DESCRIPCION FROM TIPOS_FORMATO_IMPRESION_FE WHERE TIPO = @TIPO"
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                cmd.Parameters.AddWithValue("@TIPO", tipo)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                ' One Read suffices because TIPO is the primary key, and the lower-case name still
                ' matches DESCRIPCION.
                dr.Read()
                descripcion = dr.Item("descripcion").ToString()
                dr.Close()
            End Using
        End Using
        Return descripcion
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "DELETE FROM TIPOS_FORMATO_IMPRESION_FE"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposFormatoImpresionFEENUM.HojaLisaA4, "HOJA LISA A4")
        INSERT(trs, TiposFormatoImpresionFEENUM.Tique, "TIQUE")
    End Sub
End Class
