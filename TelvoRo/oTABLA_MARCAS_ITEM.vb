''' <summary>
''' Stores item brands as code and description pairs in the SQL Server table TABLA_MARCAS_ITEM, with
''' each row tagged by mDB.REGISTRO_CUIT. CREATE builds the table inside a transaction that the
''' caller owns. Every other method opens its own connection from mDB.CADENA_CONEXION_SQLSERVER, so
''' none of them joins that transaction. Each of those methods stamps or filters rows with the
''' current mDB.REGISTRO_CUIT, so it only touches that register's rows. Rows are located by CODIGO,
''' while the table key is REGISTRO_CUIT plus DESCRIPCION.
''' </summary>
Public Class oTABLA_MARCAS_ITEM

    Public Shared Sub CREATE(ByVal trs As System.data.sqlclient.SqlTransaction)
        Dim ssql As String

        ' The primary key makes DESCRIPCION unique within each REGISTRO_CUIT and non-null as a key
        ' column. CODIGO is required but is not unique, so two descriptions may share one code.
        ssql = "CREATE TABLE TABLA_MARCAS_ITEM (REGISTRO_CUIT INT, CODIGO INT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TABLA_MARCAS_ITEM PRIMARY KEY (REGISTRO_CUIT, DESCRIPCION))"

        ' The statement runs on the caller's connection and transaction, so the table only
        ' persists if the caller commits.
        Using cmd As New System.Data.SqlClient.SqlCommand(ssql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Adds a row for the current mDB.REGISTRO_CUIT. A description already used under that register
    ''' fails with a primary key violation, raised as a SqlException.
    ''' </summary>
    Public Shared Sub INSERT(ByVal codigo As Int32, ByVal descripcion As String)
        Using cn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("INSERT INTO TABLA_MARCAS_ITEM (REGISTRO_CUIT, CODIGO, DESCRIPCION) VALUES (@REGISTRO_CUIT, @CODIGO, @DESCRIPCION)", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Changes the description of every row in the current register that has this code. A code with
    ''' no rows leaves the table unchanged, and a description that collides with another row's fails
    ''' on the key.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal codigo As Int32, ByVal descripcion As String)
        Using cn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("UPDATE TABLA_MARCAS_ITEM SET DESCRIPCION = @DESCRIPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Removes all rows with this code in the current register. A code with no rows is not an
    ''' error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal codigo As Int32)
        Using cn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("DELETE FROM TABLA_MARCAS_ITEM WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Shared Function EXISTE(ByVal codigo As Int32) As Boolean
        Using cn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_MARCAS_ITEM WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                ' COUNT(*) always returns exactly one row, so the cast has a value. Any count
                ' above zero gives True, for example 2 rows sharing the code.
                If CType(cmd.ExecuteScalar(), Integer) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_DESCRIPCION(ByVal codigo As Int32) As String
        Dim resultado As String
        Using cn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT DESCRIPCION FROM TABLA_MARCAS_ITEM WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim dr As System.Data.SqlClient.SqlDataReader = cmd.ExecuteReader
                ' When several rows share the code, only the first row read is used. When no row
                ' matches, the caller gets an empty string.
                If dr.Read Then
                    resultado = dr.Item(0).ToString
                Else
                    resultado = ""
                End If
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COUNT() As Int32
        Using cn As New System.Data.SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New System.Data.SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_MARCAS_ITEM WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                ' Counts only the current register's rows, not the whole table.
                Return CType(cmd.ExecuteScalar(), Integer)
            End Using
        End Using
    End Function

End Class
