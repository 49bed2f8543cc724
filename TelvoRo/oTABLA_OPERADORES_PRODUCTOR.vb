' Reads and writes operator records in TABLA_OPERADORES_PRODUCTOR. Every statement except the SQL
' listing is restricted to rows whose REGISTRO_CUIT equals the shared REGISTRO_CUIT value, so each
' value sees its own operators keyed by NUMERO. CREATE, INSERT and UPDATE take the caller's
' SqlTransaction and run on its connection, so they commit or roll back with the caller's other
' work. DELETE and every lookup open a fresh connection from
' CADENA_CONEXION_SQLSERVER(Integer.MinValue) outside any caller transaction and close it on exit.
' Lookups that find no row fall back to 0 or an empty string, except SELECT_NUMERO_DOCUMENTO.
Imports System.Data.SqlClient
Imports Sylania_Encriptacion_Lib.CLib

Public Class oTABLA_OPERADORES_PRODUCTOR
    ''' <summary>
    ''' Listing query. TEXTO_BUSCAR joins the trimmed NUMERO, NUMERO_DOCUMENTO and NOMBRE with
    ''' spaces; for example, NUMERO 12, document A1 and name NORTE give "12 A1 NORTE". Under SQL
    ''' Server's default null handling, a NULL document or name makes the whole text NULL. The LEFT
    ''' JOIN keeps operators whose province code is NULL or unmatched and leaves their
    ''' NOMBRE_PROVINCIA NULL. The query has no REGISTRO_CUIT filter of its own.
    ''' </summary>
    Public Shared SQL As String = "SELECT TABLA_OPERADORES_PRODUCTOR.*, LTRIM(STR(TABLA_OPERADORES_PRODUCTOR.NUMERO)) + ' ' + TABLA_OPERADORES_PRODUCTOR.NUMERO_DOCUMENTO + ' ' + TABLA_OPERADORES_PRODUCTOR.NOMBRE AS TEXTO_BUSCAR, TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA FROM TABLA_OPERADORES_PRODUCTOR LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = TABLA_OPERADORES_PRODUCTOR.CODIGO_PROVINCIA"

    ''' <summary>
    ''' Creates the table on the caller's transaction. The composite primary key (REGISTRO_CUIT,
    ''' NUMERO) lets the same NUMERO repeat under different REGISTRO_CUIT values. SQL Server raises
    ''' an error if the table already exists.
    ''' </summary>
    Public Shared Sub [CREATE](ByVal trs As SqlTransaction)
        Dim sSQL As String = "CREATE TABLE TABLA_OPERADORES_PRODUCTOR (REGISTRO_CUIT INTEGER NOT NULL, NUMERO INTEGER NOT NULL, NOMBRE NVARCHAR(50), NUMERO_DOCUMENTO NVARCHAR(11), NUMERO_OPERADOR NVARCHAR(10), DIRECCION NVARCHAR(50), LOCALIDAD NVARCHAR(50), CP NVARCHAR(6), CODIGO_PROVINCIA SMALLINT, TE NVARCHAR(50), MAIL NVARCHAR(255), F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_OPERADORES_PRODUCTOR PRIMARY KEY (REGISTRO_CUIT, NUMERO))"

        Using sqlComm As New SqlCommand(sSQL, trs.Connection, trs)
            sqlComm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Inserts one operator under the current REGISTRO_CUIT, stamping F_ALTA and USUARIO and
    ''' leaving F_MODI NULL. A NUMERO already used for that REGISTRO_CUIT violates the primary key,
    ''' and SQL Server raises an exception inside the caller's transaction.
    ''' </summary>
    Public Shared Sub [INSERT](ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal nombre As String, ByVal numero_documento As String, ByVal numero_operador As String, ByVal direccion As String, ByVal localidad As String, ByVal cp As String, ByVal codigo_provincia As Short, ByVal te As String, ByVal mail As String)
        Using sqlComm As New SqlCommand("INSERT INTO TABLA_OPERADORES_PRODUCTOR (REGISTRO_CUIT, NUMERO, NOMBRE, NUMERO_DOCUMENTO, NUMERO_OPERADOR, DIRECCION, LOCALIDAD, CP, CODIGO_PROVINCIA, TE, MAIL, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @NUMERO, @NOMBRE, @NUMERO_DOCUMENTO, @NUMERO_OPERADOR, @DIRECCION, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @TE, @MAIL, @F_ALTA, @USUARIO)", trs.Connection, trs)
            sqlComm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            sqlComm.Parameters.AddWithValue("@NUMERO", numero)
            sqlComm.Parameters.AddWithValue("@NOMBRE", nombre)
            sqlComm.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            sqlComm.Parameters.AddWithValue("@NUMERO_OPERADOR", numero_operador)
            sqlComm.Parameters.AddWithValue("@DIRECCION", direccion)
            sqlComm.Parameters.AddWithValue("@LOCALIDAD", localidad)
            sqlComm.Parameters.AddWithValue("@CP", cp)

            ' Short.MinValue marks "no province". It is stored as NULL, and
            ' SELECT_CODIGO_PROVINCIA later reads that NULL back as 0, not as Short.MinValue.
            If codigo_provincia <> Short.MinValue Then
                sqlComm.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                sqlComm.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            sqlComm.Parameters.AddWithValue("@TE", te)
            sqlComm.Parameters.AddWithValue("@MAIL", mail)
            ' Date.Now is the local time of the machine running this code, not the server's time.
            sqlComm.Parameters.AddWithValue("@F_ALTA", Date.Now)
            sqlComm.Parameters.AddWithValue("@USUARIO", USUARIO)
            sqlComm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Overwrites every non-key column of the row matching REGISTRO_CUIT and numero, stamping
    ''' F_MODI and USUARIO while keeping F_ALTA. REGISTRO_CUIT and NUMERO cannot be changed here. If
    ''' no row matches, nothing changes and no error is raised.
    ''' </summary>
    Public Shared Sub [UPDATE](ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal nombre As String, ByVal numero_documento As String, ByVal numero_operador As String, ByVal direccion As String, ByVal localidad As String, ByVal cp As String, ByVal codigo_provincia As Short, ByVal te As String, ByVal mail As String)
        Using sqlComm As New SqlCommand("UPDATE TABLA_OPERADORES_PRODUCTOR SET NOMBRE = @NOMBRE, NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, NUMERO_OPERADOR = @NUMERO_OPERADOR, DIRECCION = @DIRECCION, LOCALIDAD = @LOCALIDAD, CP = @CP, CODIGO_PROVINCIA = @CODIGO_PROVINCIA, TE = @TE, MAIL = @MAIL, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, trs.Connection, trs)
            sqlComm.Parameters.AddWithValue("@NOMBRE", nombre)
            sqlComm.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            sqlComm.Parameters.AddWithValue("@NUMERO_OPERADOR", numero_operador)
            sqlComm.Parameters.AddWithValue("@DIRECCION", direccion)
            sqlComm.Parameters.AddWithValue("@LOCALIDAD", localidad)
            sqlComm.Parameters.AddWithValue("@CP", cp)

            ' Same Short.MinValue-to-NULL rule as INSERT, so an update can also clear a stored
            ' province.
            If codigo_provincia <> Short.MinValue Then
                sqlComm.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                sqlComm.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            sqlComm.Parameters.AddWithValue("@TE", te)
            sqlComm.Parameters.AddWithValue("@MAIL", mail)
            sqlComm.Parameters.AddWithValue("@F_MODI", Date.Now)
            sqlComm.Parameters.AddWithValue("@USUARIO", USUARIO)
            sqlComm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Removes the operator on its own connection, so the delete commits at once and cannot be
    ''' rolled back with a caller's transaction. A missing row is not an error. numero is Long here,
    ''' while INSERT and UPDATE take Integer.
    ''' </summary>
    Public Shared Sub [DELETE](ByVal numero As Long)
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("DELETE FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConn)
                sqlComm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' True when an operator with this NUMERO exists under the current REGISTRO_CUIT; because of
    ''' the primary key, the count is at most 1.
    ''' </summary>
    Public Shared Function [EXISTE](ByVal numero As Integer) As Boolean
        Using sqlConnection1 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection1.Open()
            Using myCommand As New SqlCommand("SELECT COUNT(*) FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConnection1)
                If CLng(myCommand.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Overload that matches on NUMERO_DOCUMENTO instead of NUMERO. Several operators may share a
    ''' document, so the count can exceed 1, and any positive count gives True.
    ''' </summary>
    Public Shared Function [EXISTE](ByVal cuit As String) As Boolean
        Using sqlConnection1 As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection1.Open()
            Using myCommand As New SqlCommand("SELECT COUNT(*) FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", sqlConnection1)
                ' A Nothing argument is sent as an empty string, so it matches only operators
                ' stored with an empty document, never those with NULL.
                myCommand.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(cuit, String.Empty))
                If CInt(myCommand.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the NUMERO of an operator with the given document, or 0 when none matches. With
    ''' several matches the first row read wins, and without ORDER BY, SQL Server does not fix which
    ''' row that is.
    ''' </summary>
    Public Shared Function [SELECT_NUMERO](ByVal numero_documento As String) As Integer
        Dim resultado As Integer
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT NUMERO FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", sqlConn)
                ' Nothing becomes an empty string, the same as in EXISTE(String).
                sqlComm.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, String.Empty))
                Dim reader As SqlDataReader = sqlComm.ExecuteReader()
                ' reader.Read() True carga la primer fila de la tabla.

                If reader.Read Then
                    resultado = Convert.ToInt32(reader(0))
                Else
                    resultado = 0
                End If

                reader.Close()

            End Using
            Return resultado
        End Using
    End Function

    ''' <summary>
    ''' Returns the stored document, and a NULL column gives an empty string. When no row matches,
    ''' ExecuteScalar returns Nothing, and calling ToString on it raises NullReferenceException.
    ''' </summary>
    Public Shared Function [SELECT_NUMERO_DOCUMENTO](ByVal numero As Integer) As String
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT NUMERO_DOCUMENTO FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConn)
                Return sqlComm.ExecuteScalar.ToString
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Highest NUMERO under the current REGISTRO_CUIT; for example, stored numbers 1, 2 and 5 give
    ''' 5.
    ''' </summary>
    Public Shared Function [SELECT_ULTIMO_NUMERO]() As Long
        Dim resultado As Long
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT MAX(NUMERO) AS MAX_NUMERO FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, sqlConn)
                Dim reader As SqlDataReader = sqlComm.ExecuteReader()
                ' reader.Read() True carga la primer fila de la tabla.
                If reader.Read Then
                    ' MAX over no rows still returns one row holding NULL, and this check turns
                    ' that into 0.
                    If IsDBNull(reader(0)) = False Then
                        resultado = CLng(reader(0))
                    Else
                        resultado = 0
                    End If
                Else
                    resultado = 0
                End If
                reader.Close()
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Returns NOMBRE, or an empty string when no row matches. A NULL NOMBRE also gives an empty
    ''' string, because DBNull.ToString is empty.
    ''' </summary>
    Public Shared Function [SELECT_NOMBRE](ByVal numero As Integer) As String
        Dim resultado As String
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT NOMBRE FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConn)
                Dim reader As SqlDataReader = sqlComm.ExecuteReader()
                ' reader.Read() True carga la primer fila de la tabla.
                If reader.Read Then
                    resultado = reader(0).ToString
                Else
                    resultado = ""
                End If
                reader.Close()
            End Using
            Return resultado
        End Using
    End Function

    ''' <summary>
    ''' Returns 0 both for a missing operator and for a NULL code, so those cases cannot be told
    ''' apart from a stored code 0.
    ''' </summary>
    Public Shared Function [SELECT_CODIGO_PROVINCIA](ByVal numero As Long) As Integer
        Dim resultado As Integer
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT CODIGO_PROVINCIA FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConn)
                Dim reader As SqlDataReader = sqlComm.ExecuteReader()
                ' reader.Read() True carga la primer fila de la tabla.
                If reader.Read Then
                    If IsDBNull(reader(0)) = False Then
                        resultado = CInt(reader(0))
                    Else
                        resultado = 0
                    End If
                Else
                    resultado = 0
                End If
                reader.Close()
            End Using
            Return resultado
        End Using
    End Function

    ''' <summary>
    ''' Reads DIRECCION; a missing row or a NULL value both give an empty string.
    ''' </summary>
    Public Shared Function [SELECT_DOMICILIO](ByVal numero As Long) As String
        Dim resultado As String
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT DIRECCION FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConn)
                Dim reader As SqlDataReader = sqlComm.ExecuteReader()
                ' reader.Read() True carga la primer fila de la tabla.
                If reader.Read Then
                    resultado = reader(0).ToString
                Else
                    resultado = ""
                End If
                reader.Close()
            End Using
            Return resultado
        End Using
    End Function

    ''' <summary>
    ''' Reads CP with the same empty-string fallback as SELECT_DOMICILIO.
    ''' </summary>
    Public Shared Function [SELECT_CODIGO_POSTAL](ByVal numero As Long) As String
        Dim resultado As String
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT CP FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConn)
                Dim reader As SqlDataReader = sqlComm.ExecuteReader()
                If reader.Read Then
                    resultado = reader(0).ToString
                Else
                    resultado = ""
                End If
                reader.Close()
            End Using
            Return resultado
        End Using
    End Function

    ''' <summary>
    ''' Reads NUMERO_DOCUMENTO like SELECT_NUMERO_DOCUMENTO, but a missing row gives an empty string
    ''' instead of an exception.
    ''' </summary>
    Public Shared Function [SELECT_CUIT](ByVal numero As Long) As String
        Dim resultado As String
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT NUMERO_DOCUMENTO FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConn)
                Dim reader As SqlDataReader = sqlComm.ExecuteReader()
                ' reader.Read() True carga la primer fila de la tabla.
                If reader.Read Then
                    resultado = reader(0).ToString
                Else
                    resultado = ""
                End If
                reader.Close()
            End Using
            Return resultado
        End Using
    End Function

    ''' <summary>
    ''' Reads LOCALIDAD; the result is an empty string when the row is missing or the value is NULL.
    ''' </summary>
    Public Shared Function [SELECT_LOCALIDAD](ByVal numero As Long) As String
        Dim resultado As String
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT LOCALIDAD FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConn)
                Dim reader As SqlDataReader = sqlComm.ExecuteReader()
                ' reader.Read() True carga la primer fila de la tabla.
                If reader.Read Then
                    resultado = reader(0).ToString
                Else
                    resultado = ""
                End If
                reader.Close()
            End Using
            Return resultado
        End Using
    End Function

    ''' <summary>
    ''' Reads MAIL with the same empty-string fallback.
    ''' </summary>
    Public Shared Function [SELECT_MAIL](ByVal numero As Long) As String
        Dim resultado As String
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT MAIL FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, sqlConn)
                Dim reader As SqlDataReader = sqlComm.ExecuteReader()
                ' reader.Read() True carga la primer fila de la tabla.
                If reader.Read Then
                    resultado = reader(0).ToString
                Else
                    resultado = ""
                End If
                reader.Close()
            End Using
            Return resultado
        End Using
    End Function

    ''' <summary>
    ''' Number of operators under the current REGISTRO_CUIT. COUNT(*) always returns a row, so an
    ''' empty set gives 0.
    ''' </summary>
    Public Shared Function [SELECT_COUNT]() As Integer
        Using sqlConn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConn.Open()
            Using sqlComm As New SqlCommand("SELECT COUNT(*) FROM TABLA_OPERADORES_PRODUCTOR WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, sqlConn)
                Return CInt(sqlComm.ExecuteScalar)
            End Using
        End Using
    End Function

End Class
