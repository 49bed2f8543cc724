' Reads and writes rows of TABLA_CUADRILLEROS, where each row is keyed by the shared REGISTRO_CUIT
' value plus a per-row NUMERO, and every query filters on that shared value so that each
' REGISTRO_CUIT only sees its own rows. CREATE, INSERT and UPDATE run on the connection of a
' transaction the caller passes in, so they commit or roll back together with the caller's other
' work. DELETE, EXISTE and the SELECT_ functions each open their own connection through
' CADENA_CONEXION_SQLSERVER(Integer.MinValue) and close it before returning. A province code of
' Short.MinValue is written as NULL, and readers turn NULL or a missing row into 0 or "".
Imports System.Data.SqlClient

Public Class oTABLA_CUADRILLEROS
    ''' <summary>
    ''' Search text built per row: STR right-pads the number to ten characters, so LTRIM removes the
    ''' leading blanks, and NUMERO 7 becomes "7 " followed by the document and the name. Under SQL
    ''' Server's default null handling, a NULL document or name makes the whole TEXTO_BUSCAR NULL.
    ''' The LEFT JOIN keeps rows whose province code is NULL or not found in TIPOS_PROVINCIA, and
    ''' NOMBRE_PROVINCIA is NULL for those rows.
    ''' </summary>
    Public Shared SQL As String = "SELECT TABLA_CUADRILLEROS.*, LTRIM(STR(TABLA_CUADRILLEROS.NUMERO)) + ' ' + TABLA_CUADRILLEROS.NUMERO_DOCUMENTO + ' ' + TABLA_CUADRILLEROS.NOMBRE AS TEXTO_BUSCAR, TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA FROM TABLA_CUADRILLEROS LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = TABLA_CUADRILLEROS.CODIGO_PROVINCIA"

    'ESTRUCTURA -----------------------------------------------------------
    Public Shared Sub CREATE(trs As SqlTransaction)
        ' The composite primary key lets the same NUMERO appear once under each REGISTRO_CUIT.
        ' F_ALTA is set by INSERT and F_MODI by UPDATE, so F_MODI stays NULL until the first
        ' update.
        Const SQL As String = "CREATE TABLE TABLA_CUADRILLEROS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO INTEGER NOT NULL, NOMBRE NVARCHAR(50), NUMERO_DOCUMENTO NVARCHAR(11), DIRECCION NVARCHAR(50), LOCALIDAD NVARCHAR(50), CP NVARCHAR(6), CODIGO_PROVINCIA SMALLINT, TE NVARCHAR(50), MAIL NVARCHAR(255), F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_CUADRILLEROS PRIMARY KEY (REGISTRO_CUIT, NUMERO))"
        ' Runs inside the caller's transaction and throws if the table already exists.
        Using cmd As New SqlCommand(SQL, trs.Connection, trs) : cmd.ExecuteNonQuery() : End Using
    End Sub

    'INSERT -----------------------------------------------------------
    Public Shared Sub INSERT(trs As SqlTransaction, _
                             numero As Integer, _
                             nombre As String, _
                             numero_documento As String, _
                             direccion As String, _
                             localidad As String, _
                             cp As String, _
                             codigo_provincia As Short, _
                             te As String, _
                             mail As String)

        ' The caller supplies NUMERO; nothing here generates it, and SELECT_ULTIMO_NUMERO reports
        ' the current maximum. Inserting a NUMERO already used under the same REGISTRO_CUIT breaks
        ' the primary key and throws.
        Const SQL As String = "INSERT INTO TABLA_CUADRILLEROS (REGISTRO_CUIT, NUMERO, NOMBRE, NUMERO_DOCUMENTO, DIRECCION, LOCALIDAD, CP, CODIGO_PROVINCIA, TE, MAIL, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @NUMERO, @NOMBRE, @NUMERO_DOCUMENTO, @DIRECCION, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @TE, @MAIL, @F_ALTA, @USUARIO)"

        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@DIRECCION", direccion)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)

            ' Short.MinValue marks "no province". For example, -32768 is stored as NULL, while 0
            ' is stored as the number 0.
            If codigo_provincia <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@TE", te)
            cmd.Parameters.AddWithValue("@MAIL", mail)
            ' The timestamp comes from the local clock of the machine running this code, not from
            ' the database server.
            cmd.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
            ' USUARIO is a shared value read at call time, so the row records whichever user it
            ' holds at that moment.
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)

            cmd.ExecuteNonQuery()
        End Using
    End Sub

    'UPDATE ----------------------------------------------------------------
    Public Shared Sub UPDATE(trs As SqlTransaction, _
                             numero As Integer, _
                             nombre As String, _
                             numero_documento As String, _
                             direccion As String, _
                             localidad As String, _
                             cp As String, _
                             codigo_provincia As Short, _
                             te As String, _
                             mail As String)

        ' REGISTRO_CUIT, NUMERO and F_ALTA are never changed. The two key values are written into
        ' the command text as numbers, and only the other fields go in as parameters. If no row
        ' matches, the statement affects zero rows and nothing is thrown.
        Dim SQL As String = "UPDATE TABLA_CUADRILLEROS SET NOMBRE = @NOMBRE, NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, DIRECCION = @DIRECCION, LOCALIDAD = @LOCALIDAD, CP = @CP, CODIGO_PROVINCIA = @CODIGO_PROVINCIA, TE = @TE, MAIL = @MAIL, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero

        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@DIRECCION", direccion)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)

            ' Same sentinel rule as INSERT: Short.MinValue clears the province to NULL.
            If codigo_provincia <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@TE", te)
            cmd.Parameters.AddWithValue("@MAIL", mail)
            cmd.Parameters.AddWithValue("@F_MODI", DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    'DELETE -------------------------------------------------------------------
    Public Shared Sub DELETE(numero As Long)
        ' The connection is its own and not part of any caller transaction, so the delete commits
        ' at once and can't see rows that an open INSERT transaction has not yet committed.
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("DELETE FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    'EXISTE --------------------------------------------------------------------------
    Public Shared Function EXISTE(numero As Integer) As Boolean
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                ' Any count above zero means the number is taken within the current REGISTRO_CUIT.
                If CLng(cmd.ExecuteScalar) > 0 Then Return True Else Return False
            End Using
        End Using
    End Function

    ''' <summary>
    ''' This overload matches on NUMERO_DOCUMENTO instead of NUMERO. A Nothing argument is sent as
    ''' "", which matches only rows that store an empty string, not rows where the document is NULL.
    ''' </summary>
    Public Shared Function EXISTE(cuit As String) As Boolean
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", cnn)
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(cuit, ""))
                If CInt(cmd.ExecuteScalar) > 0 Then Return True Else Return False
            End Using
        End Using
    End Function

    'SELECT -------------------------------------------------------------------------

    Public Shared Function SELECT_NUMERO(numero_documento As String) As Integer
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' With no ORDER BY, if several rows share the document the row returned is whichever
            ' the server reads first. It returns 0 when nothing matches, so a row with NUMERO 0
            ' would look the same as no match.
            Using cmd As New SqlCommand("SELECT NUMERO FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", cnn)
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))
                Dim rs As SqlDataReader = cmd.ExecuteReader()
                If rs.Read Then
                    Return Convert.ToInt32(rs.Item(0))
                Else
                    Return 0
                End If
            End Using
        End Using
    End Function
    Public Shared Function SELECT_NUMERO_DOCUMENTO(numero As Integer) As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_DOCUMENTO FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                ' When no row matches, ExecuteScalar returns Nothing and "" is returned. A NULL
                ' document gives "". SELECT_CUIT reads the same column and also returns "" for a
                ' missing worker.
                Return If(cmd.ExecuteScalar, "").ToString
            End Using
        End Using
    End Function

    Public Shared Function SELECT_ULTIMO_NUMERO() As Long
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' MAX always returns exactly one row, and its value is NULL when there are no rows for
            ' this REGISTRO_CUIT, so the DBNull branch is how the empty case yields 0. With
            ' numbers 1, 2 and 5 present, the result is 5.
            Const SQL As String = "SELECT MAX(NUMERO) AS MAX_NUMERO FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = "
            Using cmd As New SqlCommand(SQL & REGISTRO_CUIT, cnn)
                Dim rs As SqlDataReader = cmd.ExecuteReader
                If rs.Read Then
                    If Not IsDBNull(rs.Item(0)) Then
                        Return rs.Item(0)
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_NOMBRE(numero As Integer) As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT NOMBRE FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                Dim rs As SqlDataReader = cmd.ExecuteReader
                ' The result is assigned to the function name rather than returned, so the reader
                ' is closed before the function exits. A NULL name turns into "" through DBNull's
                ' ToString.
                If rs.Read Then SELECT_NOMBRE = rs.Item(0).ToString Else SELECT_NOMBRE = ""
                rs.Close()
            End Using
        End Using
    End Function
    Public Shared Function SELECT_CODIGO_PROVINCIA(numero As Long) As Integer
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_PROVINCIA FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                Dim rs As SqlDataReader = cmd.ExecuteReader
                If rs.Read Then
                    If Not IsDBNull(rs.Item(0)) Then
                        ' A NULL province and a missing row both give 0. A row inserted with
                        ' Short.MinValue therefore reads back as 0, not as Short.MinValue.
                        Return rs.Item(0)
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_DOMICILIO(numero As Long) As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT DIRECCION FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                Dim rs As SqlDataReader = cmd.ExecuteReader()
                If rs.Read() Then
                    ' DBNull's ToString gives "", so a NULL address can't be told apart from a
                    ' missing row. SELECT_CODIGO_POSTAL, SELECT_CUIT, SELECT_LOCALIDAD and
                    ' SELECT_MAIL follow the same pattern for their own columns.
                    Return rs.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CODIGO_POSTAL(numero As Long) As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT CP FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                Dim rs As SqlDataReader = cmd.ExecuteReader()
                If rs.Read Then
                    Return rs.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CUIT(numero As Long) As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' Reads the same column as SELECT_NUMERO_DOCUMENTO but takes a Long number and returns
            ' the first reader row instead of using ExecuteScalar.
            Using cmd As New SqlCommand("SELECT NUMERO_DOCUMENTO FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                Dim rs As SqlDataReader = cmd.ExecuteReader()
                If rs.Read() Then
                    Return rs.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_LOCALIDAD(numero As Long) As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT LOCALIDAD FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                Dim rs As SqlDataReader = cmd.ExecuteReader()
                If rs.Read Then
                    Return rs.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_MAIL(numero As Long) As String
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT MAIL FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO = " & numero, cnn)
                Dim rs As SqlDataReader = cmd.ExecuteReader()
                If rs.Read Then
                    Return rs.Item(0).ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_COUNT() As Integer
        Using cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            ' Counts only the rows of the current REGISTRO_CUIT. COUNT(*) never returns NULL, so
            ' the conversion always gets a number, and the result is 0 when there are no rows.
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_CUADRILLEROS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT, cnn)
                Return CInt(cmd.ExecuteScalar)
            End Using
        End Using
    End Function

End Class
