''' <summary>
''' The user groups of the security tables (SEGURIDAD_GRUPOS), beside oSEGURIDAD_USUARIOS_GRUPOS and
''' oSEGURIDAD_PERMISOS in oSeguridad.vb. The table starts with the protected group SUPERVISORES,
''' which the seeds of SEGURIDAD_USUARIOS_GRUPOS and SEGURIDAD_MODULOS name.
''' </summary>
Public Class oSEGURIDAD_GRUPOS
    ''' <summary>
    ''' Creates the table and then seeds it in the same transaction, so a rollback undoes both and
    ''' the seed fails if the table already exists.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
        ' GRUPO is the primary key, so a group name can exist only once.
        Dim SQL_STRING As String = _
            "CREATE TABLE SEGURIDAD_GRUPOS " + _
            "(GRUPO NVARCHAR(50), " + _
            "PROTEGIDO BIT, " + _
            "COMENTARIOS NVARCHAR(255), " + _
            "CONSTRAINT SEGURIDAD_GRUPOSPrimaryKey PRIMARY KEY (GRUPO))"
        Using _SqlCommand As New SqlClient.SqlCommand(SQL_STRING, trs.Connection, trs)
            _SqlCommand.ExecuteNonQuery()
        End Using
        INICIALIZA_SEGURIDAD_GRUPOS(trs)
    End Sub
    ''' <summary>
    ''' A name already present fails on the primary key and raises an error.
    ''' </summary>
    Public Shared Sub INSERT_SEGURIDAD_GRUPOS(trs As SqlClient.SqlTransaction, grupo As String, protegido As Boolean, comentarios As String)
        Using _SqlCommand As New SqlClient.SqlCommand("INSERT INTO SEGURIDAD_GRUPOS " + _
            "(GRUPO, PROTEGIDO, COMENTARIOS) VALUES (@GRUPO, @PROTEGIDO, @COMENTARIOS)", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
            _SqlCommand.Parameters.AddWithValue("@PROTEGIDO", protegido)
            _SqlCommand.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Deletes whatever PROTEGIDO holds, and a name with no row affects nothing without raising an
    ''' error.
    ''' </summary>
    Public Shared Sub DELETE_SEGURIDAD_GRUPOS(trs As SqlClient.SqlTransaction, grupo As String)
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_GRUPOS " + _
            "WHERE GRUPO = @GRUPO", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_SEGURIDAD_GRUPOS_PROTEGIDO(grupo As String) As Boolean
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT PROTEGIDO FROM SEGURIDAD_GRUPOS " + _
                "WHERE GRUPO = @GRUPO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                ' When no row matches, ExecuteScalar returns Nothing, which converts to False. A
                ' NULL PROTEGIDO comes back as DBNull, and converting that to Boolean throws.
                SELECT_SEGURIDAD_GRUPOS_PROTEGIDO = _SqlCommand.ExecuteScalar
            End Using
        End Using
    End Function
    Public Shared Function SELECT_SEGURIDAD_GRUPOS_COMENTARIOS(grupo As String) As String
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT COMENTARIOS FROM SEGURIDAD_GRUPOS " + _
                "WHERE GRUPO = @GRUPO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                Dim _SqlDataReader As SqlClient.SqlDataReader = _SqlCommand.ExecuteReader
                ' A missing row and a NULL COMENTARIOS both give "", because DBNull.ToString is
                ' empty.
                If _SqlDataReader.Read Then
                    SELECT_SEGURIDAD_GRUPOS_COMENTARIOS = _SqlDataReader("COMENTARIOS").ToString
                Else
                    SELECT_SEGURIDAD_GRUPOS_COMENTARIOS = ""
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Only CREATE calls this here. Calling it again on a table that holds SUPERVISORES fails on
    ''' the primary key.
    ''' </summary>
    Public Shared Sub INICIALIZA_SEGURIDAD_GRUPOS(trs As SqlClient.SqlTransaction)
        INSERT_SEGURIDAD_GRUPOS(trs, "SUPERVISORES", True, "SUPERVISORES")
    End Sub
End Class
