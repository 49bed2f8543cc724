' Sets up TIPOS_PROCEDENCIA_TIQUES_BASCULA, a lookup of TiposProcedenciaTiqueBasculaENUM codes
' with descriptions, seeded with three rows. CREATE executes the DDL on the caller's transaction
' and then calls INICIALIZA. INICIALIZA deletes all rows and reinserts the seeds via INSERT on
' that same transaction. SELECT_DESCRIPCION opens its own connection to read one description by
' code.
Imports System.Data.SqlClient


Public Class oTIPOS_PROCEDENCIA_TIQUES_BASCULA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "CREATE TABLE TIPOS_PROCEDENCIA_TIQUES_BASCULA ( 
          TIPO TINYINT NOT NULL,  
          DESCRIPCION NVARCHAR(60),  
          CONSTRAINT PK_TIPOS_PROCEDENCIA_TIQUES_BASCULA PRIMARY KEY (TIPO))"
        ' Passing trs enlists the command in the open transaction, because SqlClient rejects a
        ' command on that connection without it.
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposProcedenciaTiqueBasculaENUM, ByVal descripcion As String)
        Dim sql As String
        sql = "INSERT INTO TIPOS_PROCEDENCIA_TIQUES_BASCULA " &
              "(TIPO, DESCRIPCION) VALUES " &
              "(@TIPO, @DESCRIPCION)"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            ' The enum's number is stored as the key and must fit TINYINT, and the primary key
            ' refuses a code that is already present.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposProcedenciaTiqueBasculaENUM) As String
        Dim sql As String
        Dim descripcion As String
        sql = "SELECT DESCRIPCION FROM TIPOS_PROCEDENCIA_TIQUES_BASCULA WHERE TIPO = " & tipo
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand(sql, cnn)
                Dim dr As SqlClient.SqlDataReader
                dr = cmd.ExecuteReader()
                dr.Read()
                ' A NULL DESCRIPCION is returned as an empty string through DBNull.ToString.
                descripcion = dr.Item(0).ToString()
                dr.Close()
            End Using
        End Using
        Return descripcion
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        ' Clearing first keeps INICIALIZA rerunnable and leaves exactly the three rows below.
        sql = "DELETE FROM TIPOS_PROCEDENCIA_TIQUES_BASCULA"
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, TiposProcedenciaTiqueBasculaENUM.Proveedor, "PROVEEDOR")
        INSERT(trs, TiposProcedenciaTiqueBasculaENUM.Almacen, "ALMACEN")
        INSERT(trs, TiposProcedenciaTiqueBasculaENUM.Otros, "OTROS")
    End Sub
End Class
