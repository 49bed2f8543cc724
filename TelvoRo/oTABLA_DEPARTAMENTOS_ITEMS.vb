' Stores and reads code and description pairs in TABLA_DEPARTAMENTOS_ITEMS. Every statement
' filters or fills REGISTRO_CUIT with the value supplied from outside the class, so each call only
' sees rows for that one value. CREATE, INSERT and UPDATE run on the caller's transaction and its
' connection, which leaves commit or rollback to the caller. DELETE and the lookups each open, use
' and close their own connection, built from CADENA_CONEXION_SQLSERVER.
Imports System.Data.SqlClient
Public Class oTABLA_DEPARTAMENTOS_ITEMS
    ''' <summary>
    ''' Base query that returns every column for every REGISTRO_CUIT. It ends in a space, so text
    ''' appended directly to it stays separated.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            Return "SELECT TABLA_DEPARTAMENTOS_ITEMS.* FROM TABLA_DEPARTAMENTOS_ITEMS "
        End Get
    End Property
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        ' REGISTRO_CUIT and CODIGO together form the key, so the same CODIGO may repeat under
        ' different REGISTRO_CUIT values but not within one.
        Dim SQL As String = "CREATE TABLE TABLA_DEPARTAMENTOS_ITEMS (" & _
                            "REGISTRO_CUIT INT, " & _
                            "CODIGO SMALLINT NOT NULL, " & _
                            "DESCRIPCION NVARCHAR(50), " & _
                            "CONSTRAINT PK_TABLA_DEPARTAMENTOS_ITEMS PRIMARY KEY (" & _
                            "REGISTRO_CUIT, " & _
                            "CODIGO))"
        Using CM As New SqlCommand(SQL, trs.Connection, trs)
            CM.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' codigo is Int32 but the column is SMALLINT, so only values from -32768 to 32767 can be
    ''' stored; any other value makes the server raise a conversion error. Inserting a pair that
    ''' already exists violates the primary key and throws.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal codigo As Int32, ByVal descripcion As String)
        Dim SQL As String = "INSERT INTO TABLA_DEPARTAMENTOS_ITEMS (" & _
                            "REGISTRO_CUIT, " & _
                            "CODIGO, " & _
                            "DESCRIPCION" & _
                            ") VALUES (" & _
                            "@REGISTRO_CUIT, " & _
                            "@CODIGO, " & _
                            "@DESCRIPCION" & _
                            ")"
        Using CM As New SqlCommand(SQL, trs.Connection, trs)
            CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            CM.Parameters.AddWithValue("@CODIGO", codigo)
            CM.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            CM.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Changes only DESCRIPCION. When no row matches the pair, the statement affects zero rows and
    ''' no error is raised.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal codigo As Int32, ByVal descripcion As String)
        Dim SQL As String = "UPDATE TABLA_DEPARTAMENTOS_ITEMS SET " & _
                            "DESCRIPCION = @DESCRIPCION " & _
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
        Using CM As New SqlCommand(SQL, trs.Connection, trs)
            CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            CM.Parameters.AddWithValue("@CODIGO", codigo)
            CM.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            CM.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Runs on its own connection outside any transaction, so the delete takes effect at once and
    ''' is not rolled back together with INSERT or UPDATE work.
    ''' </summary>
    Public Shared Sub DELETE(ByVal codigo As Int32)
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "DELETE FROM TABLA_DEPARTAMENTOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using CM As New SqlCommand(SQL, CN)
                CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                CM.Parameters.AddWithValue("@CODIGO", codigo)
                CM.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    Public Shared Function EXISTE(ByVal codigo As Int32) As Boolean
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT COUNT(*) FROM TABLA_DEPARTAMENTOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using CM As New SqlCommand(SQL, CN)
                CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                CM.Parameters.AddWithValue("@CODIGO", codigo)
                ' COUNT(*) can only be 0 or 1 here because the pair is the primary key.
                If CInt(CM.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function
    Public Shared Function SELECT_DESCRIPCION(ByVal codigo As Int32) As String
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT DESCRIPCION FROM TABLA_DEPARTAMENTOS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using CM As New SqlCommand(SQL, CN)
                CM.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                CM.Parameters.AddWithValue("@CODIGO", codigo)
                Dim DR As SqlDataReader = CM.ExecuteReader()
                ' A missing row and a NULL DESCRIPCION both give an empty string, because
                ' DBNull.ToString returns one, so the result cannot tell the two apart.
                If DR.Read Then
                    SELECT_DESCRIPCION = DR.Item(0).ToString
                Else
                    SELECT_DESCRIPCION = ""
                End If
                DR.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_COUNT() As Int32
        Using CN As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            CN.Open()
            Dim SQL As String = "SELECT COUNT(*) FROM TABLA_DEPARTAMENTOS_ITEMS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT
            Using CM As New SqlCommand(SQL, CN)
                Return CInt(CM.ExecuteScalar)
            End Using
        End Using
    End Function
End Class
