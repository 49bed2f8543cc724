''' <summary>
''' Funciones para realizar operaciones con la Tabla Centro de Costo
''' </summary>
''' <remarks></remarks>
Public Class oTABLA_CENTROS_COSTO
#Region "SQL"
    ''' <summary>
    ''' Base query for the whole table. Unlike every query method below, it has no REGISTRO_CUIT
    ''' filter, so it returns rows for all REGISTRO_CUIT values and any caller that uses it must add
    ''' that condition itself.
    ''' </summary>
    Public Shared SQL As String = "SELECT * " &
                                        "FROM TABLA_CENTROS_COSTO"
#End Region

#Region "DB SQLSERVER"
    ''' <summary>
    ''' Builds the table and its secondary index on the caller's transaction, so both commit or roll
    ''' back together with whatever else that transaction does. The key is the pair (REGISTRO_CUIT,
    ''' REGISTRO), so a REGISTRO number is unique only within one REGISTRO_CUIT, which is why every
    ''' other method filters by mDB.REGISTRO_CUIT.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
        ' REGISTRO_CODIGO_SUPERIOR holds the REGISTRO of the parent row in the same REGISTRO_CUIT,
        ' which makes the table a tree, and NULL marks a top-level row. Nothing in the schema
        ' stops two rows from sharing a CODIGO; EXISTE is the lookup that can detect one. TIPO is
        ' a TINYINT, so enum values written to it must fit in 0 to 255.
        Dim sqlText As String = "CREATE TABLE TABLA_CENTROS_COSTO (" &
"REGISTRO_CUIT INT NOT NULL, " &
"REGISTRO INT NOT NULL, " &
"CODIGO NVARCHAR(14), " &
"DESCRIPCION NVARCHAR(40), " &
"REGISTRO_CODIGO_SUPERIOR INT, " &            '                        Dejarlo secundario por si tengo que migrar, era el codigo del padre
"IMPUTABLE BIT, " &
                          "TIPO TINYINT, " &
"F_ALTA DATETIME, " &
"F_MODI DATETIME, " &
"USUARIO NVARCHAR(30), " &
"CONSTRAINT PK_TABLA_CENTROS_COSTO PRIMARY KEY CLUSTERED (REGISTRO_CUIT, REGISTRO))"

        'Crear tabla
        Using cmd As New SqlClient.SqlCommand(sqlText, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        'Crear indice
        sqlText = "CREATE INDEX IX_TABLA_CENTROS_COSTO_REGISTRO_CUIT_REGISTRO_CODIGO_SUPERIOR ON TABLA_CENTROS_COSTO (REGISTRO_CUIT ASC, REGISTRO_CODIGO_SUPERIOR ASC)"
        ' The index must be created after the table it refers to. It covers lookups by parent
        ' within one REGISTRO_CUIT, which is the condition used by SELECT_COUNT_HIJOS and by the
        ' second statement of UPDATE.
        Using cmd_i As New SqlClient.SqlCommand(sqlText, trs.Connection, trs)
            cmd_i.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Opens its own connection, so the delete commits on its own and is not part of any
    ''' transaction the caller holds. Only this row is removed: rows whose REGISTRO_CODIGO_SUPERIOR
    ''' equals this registro are left as they are, and SELECT_COUNT_HIJOS tells beforehand whether
    ''' any exist. Deleting a registro that does not exist affects zero rows and raises no error.
    ''' </summary>
    Public Shared Sub DELETE(registro As Integer)
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "DELETE FROM TABLA_CENTROS_COSTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Assigns the next REGISTRO for the current REGISTRO_CUIT and inserts the row, both on the
    ''' caller's transaction. It returns the number it assigned, so the caller can use it, for
    ''' example as the parent of rows inserted later. Pass Integer.MinValue as
    ''' registro_cuenta_superior for a top-level row.
    ''' </summary>
    Public Shared Function INSERT(trs As SqlClient.SqlTransaction, codigo As String, descripcion As String, registro_cuenta_superior As Integer, imputable As Boolean, tipo As mTiposGeneral.TiposCentroCostoENUM) As Integer
        'Obtengo el proximo numero de REGISTRO
        Dim registro As Integer

        Dim sqlText As String
        ' UPDLOCK together with HOLDLOCK keeps the range read by MAX locked until the caller's
        ' transaction commits or rolls back. Another transaction that computes the next number for
        ' the same REGISTRO_CUIT therefore waits instead of reading the same maximum. The lock
        ' lasts as long as the transaction, so work done after this call holds it too.
        Using cmd As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) " &
                                              "FROM TABLA_CENTROS_COSTO WITH (UPDLOCK, HOLDLOCK) " &
                                              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            ' MAX without GROUP BY returns one row even when no rows match, and that row holds
            ' NULL, which the inner test turns into 1. Example: a highest REGISTRO of 7 gives 8,
            ' and a REGISTRO_CUIT with no rows gives 1. Only the current maximum matters, so if
            ' the highest row was deleted its number is handed out again.
            If dr.Read Then
                If dr.Item(0) IsNot DBNull.Value Then
                    registro = CInt(dr.Item(0)) + 1
                Else
                    registro = 1
                End If
            Else
                registro = 1
            End If
            ' The reader is closed before the INSERT runs because, without multiple active result
            ' sets, a connection rejects a new command while a reader on it is still open.
            dr.Close()
        End Using

        sqlText = "INSERT INTO TABLA_CENTROS_COSTO (REGISTRO_CUIT, REGISTRO, CODIGO, DESCRIPCION, REGISTRO_CODIGO_SUPERIOR, IMPUTABLE, TIPO, F_ALTA, USUARIO) " &
                       "VALUES (@REGISTRO_CUIT, @REGISTRO, @CODIGO, @DESCRIPCION, @REGISTRO_CODIGO_SUPERIOR, @IMPUTABLE, @TIPO, @F_ALTA, @USUARIO)"
        Using cmd As New SqlClient.SqlCommand(sqlText, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' Integer.MinValue is the value meaning no parent, and it is stored as NULL.
            ' SELECT_REGISTRO_CODIGO_SUPERIOR maps NULL back to Integer.MinValue, so the same
            ' convention holds when writing and when reading.
            If registro_cuenta_superior <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", registro_cuenta_superior)
            Else
                cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@IMPUTABLE", imputable)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            ' F_ALTA is set only here and F_MODI only by UPDATE, so a row that was never updated
            ' has a NULL F_MODI. USUARIO holds whoever wrote the row last.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        Return registro
    End Function

    ''' <summary>
    ''' Rewrites every editable column of one row, then copies the new tipo onto its direct
    ''' children, both on the caller's transaction so the two statements commit together. F_ALTA is
    ''' left untouched. If the registro does not exist, the first statement changes nothing but the
    ''' second still runs against any rows that name it as parent.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction, registro As Integer, codigo As String, descripcion As String, registro_cuenta_superior As Integer, imputable As Boolean, tipo As mTiposGeneral.TiposCentroCostoENUM)
        Dim sqlText As String = "UPDATE TABLA_CENTROS_COSTO " &
            "SET CODIGO = @CODIGO, " &
             "DESCRIPCION = @DESCRIPCION, " &
             "REGISTRO_CODIGO_SUPERIOR = @REGISTRO_CODIGO_SUPERIOR, " &
             "IMPUTABLE = @IMPUTABLE, " &
             "TIPO = @TIPO, " &
             "F_MODI = @F_MODI, USUARIO = @USUARIO " &
             "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
        Using cmd As New SqlClient.SqlCommand(sqlText, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' Same Integer.MinValue-to-NULL convention as INSERT. Passing Integer.MinValue turns
            ' the row into a top-level row.
            If registro_cuenta_superior <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", registro_cuenta_superior)
            Else
                cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@IMPUTABLE", imputable)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using

        'Actualizo al tipo de todo lo que dependa de él
        sqlText = "UPDATE TABLA_CENTROS_COSTO " &
            "SET TIPO = @TIPO " &
             "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_CODIGO_SUPERIOR = @REGISTRO_CODIGO_SUPERIOR"
        ' Only rows whose parent is exactly this registro are changed, so deeper descendants keep
        ' their TIPO unless UPDATE is also called for each child. Example: A is the parent of B
        ' and B is the parent of C. An UPDATE of A with a new tipo sets it on A and B, while C
        ' keeps its old value. The children's F_MODI and USUARIO are not touched.
        Using cmd As New SqlClient.SqlCommand(sqlText, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", registro)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Counts rows with this CODIGO in the current REGISTRO_CUIT on a separate connection, outside
    ''' any transaction the caller holds. The string comparison follows the column's collation, so
    ''' whether codes differing only in letter case match depends on the database.
    ''' </summary>
    Public Shared Function EXISTE(codigo As String) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT COUNT(*) " &
                                    "FROM TABLA_CENTROS_COSTO " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim rdo As Long

                ' COUNT(*) comes back as a boxed Int32 and is widened to Long. Any count above
                ' zero, including duplicates, gives True.
                rdo = cmd.ExecuteScalar
                Return rdo > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns the REGISTRO of the first row read with this CODIGO, or Integer.MinValue when none
    ''' matches, which is the same not-found value the class uses for a missing parent. If several
    ''' rows share the CODIGO, the query has no ORDER BY, so which one comes first is not fixed.
    ''' </summary>
    Public Shared ReadOnly Property SELECT_REGISTRO(codigo As String) As Integer
        Get
            Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Dim sqlText As String = "SELECT REGISTRO " &
                                        "FROM TABLA_CENTROS_COSTO " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
                Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@CODIGO", codigo)
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    If dr.Read Then
                        Return dr.Item(0)
                    Else
                        Return Integer.MinValue
                    End If
                End Using
            End Using
        End Get
    End Property

    ''' <summary>
    ''' ExecuteScalar returns Nothing when no row matches, and that converts to a Nothing string, so
    ''' callers get Nothing rather than an empty string for an unknown registro.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(registro As Integer) As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT CODIGO " &
                                    "FROM TABLA_CENTROS_COSTO " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The registro must exist. Read is called without testing its result, and with no row, reading
    ''' Item(0) throws. A NULL parent is returned as Integer.MinValue, the value INSERT and UPDATE
    ''' turn back into NULL.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_CODIGO_SUPERIOR(registro As Integer) As Integer
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT REGISTRO_CODIGO_SUPERIOR " &
                                    "FROM TABLA_CENTROS_COSTO " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If dr.Item(0) IsNot DBNull.Value Then
                    ' Assigning to the function name sets the return value without leaving the
                    ' method, so dr.Close below still runs before the method returns.
                    SELECT_REGISTRO_CODIGO_SUPERIOR = dr.Item(0)
                Else
                    SELECT_REGISTRO_CODIGO_SUPERIOR = Integer.MinValue
                End If
                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns Nothing when no row matches, as SELECT_CODIGO does.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(registro As Integer) As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT DESCRIPCION " &
                                    "FROM TABLA_CENTROS_COSTO " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The TINYINT arrives as a Byte and is converted to the enum by its numeric value, so every
    ''' number stored in TIPO must correspond to a member the caller expects.
    ''' </summary>
    Public Shared Function SELECT_TIPO(registro As Integer) As mTiposGeneral.TiposCentroCostoENUM
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT TIPO " &
                                    "FROM TABLA_CENTROS_COSTO " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' BIT arrives as Boolean. With no matching row, ExecuteScalar gives Nothing, which converts to
    ''' False, so a missing row reads as not imputable.
    ''' </summary>
    Public Shared Function SELECT_IMPUTABLE(registro As Integer) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT IMPUTABLE " &
                                    "FROM TABLA_CENTROS_COSTO " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counts only direct children within the current REGISTRO_CUIT, using the index built in
    ''' CREATE. A leaf, or a registro that does not exist, gives 0.
    ''' </summary>
    Public Shared Function SELECT_COUNT_HIJOS(registro As Integer) As Integer
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT COUNT(*) " &
                                    "FROM TABLA_CENTROS_COSTO " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_CODIGO_SUPERIOR = @REGISTRO_CODIGO_SUPERIOR"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", registro)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
#End Region

End Class

''' <summary>
''' Funciones para realizar operaciones con la Tabla Cuentas de Costo
''' </summary>
''' <remarks></remarks>
Public Class oTABLA_CUENTAS_COSTOS
#Region "SQL"
    ''' <summary>
    ''' Base query with no REGISTRO_CUIT filter, the same as in the cost-centre class, so callers
    ''' must restrict it themselves.
    ''' </summary>
    Public Shared SQL As String = "SELECT * " &
                                        "FROM TABLA_CUENTAS_COSTOS"
#End Region

#Region "DB SQLSERVER"
    ''' <summary>
    ''' Same layout and key as TABLA_CENTROS_COSTO but without a TIPO column, built on the caller's
    ''' transaction. With no TIPO column, this class's UPDATE has nothing to copy down to child
    ''' rows.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
        Dim sqlText As String = "CREATE TABLE TABLA_CUENTAS_COSTOS (" &
"REGISTRO_CUIT INT NOT NULL, " &
"REGISTRO INT NOT NULL, " &
"CODIGO NVARCHAR(14), " &
"DESCRIPCION NVARCHAR(40), " &
"REGISTRO_CODIGO_SUPERIOR INT, " &            '                        Dejarlo secundario por si tengo que migrar, era el codigo del padre
"IMPUTABLE BIT, " &
"F_ALTA DATETIME, " &
"F_MODI DATETIME, " &
"USUARIO NVARCHAR(30), " &
"CONSTRAINT PK_TABLA_CUENTAS_COSTOS PRIMARY KEY CLUSTERED (REGISTRO_CUIT, REGISTRO))"

        'Crear tabla
        Using cmd As New SqlClient.SqlCommand(sqlText, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        'Crear indice
        sqlText = "CREATE INDEX IX_TABLA_CUENTAS_COSTOS_REGISTRO_CUIT_REGISTRO_CODIGO_SUPERIOR ON TABLA_CUENTAS_COSTOS (REGISTRO_CUIT ASC, REGISTRO_CODIGO_SUPERIOR ASC)"
        ' Created after the table. It covers the parent lookups done by SELECT_COUNT_HIJOS within
        ' one REGISTRO_CUIT.
        Using cmd_i As New SqlClient.SqlCommand(sqlText, trs.Connection, trs)
            cmd_i.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Runs on its own connection and removes only this row. Rows that name it as parent keep that
    ''' REGISTRO_CODIGO_SUPERIOR, and SELECT_COUNT_HIJOS shows beforehand whether there are any.
    ''' </summary>
    Public Shared Sub DELETE(registro As Integer)
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "DELETE FROM TABLA_CUENTAS_COSTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Unlike the cost-centre INSERT, this one opens its own connection and takes no transaction.
    ''' The MAX read and the INSERT therefore each complete on their own, and the MAX query carries
    ''' no lock hints. It returns the REGISTRO it just wrote; pass Integer.MinValue as
    ''' registro_cuenta_superior for a top-level row.
    ''' </summary>
    Public Shared Function INSERT(codigo As String, descripcion As String, registro_cuenta_superior As Integer, imputable As Boolean) As Integer
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            'Obtengo el proximo numero de REGISTRO
            Dim registro As Integer
            Dim sqlText As String
            Using cmd As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) " &
                                                  "FROM TABLA_CUENTAS_COSTOS " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' Same numbering as the cost-centre table. MAX always yields one row, holding NULL
                ' when the REGISTRO_CUIT has no rows, which gives 1. Example: a highest REGISTRO
                ' of 41 gives 42.
                If dr.Read Then
                    If dr.Item(0) IsNot DBNull.Value Then
                        registro = CInt(dr.Item(0)) + 1
                    Else
                        registro = 1
                    End If
                Else
                    registro = 1
                End If
                ' Closed before the same connection runs the INSERT, since it cannot execute a
                ' second command while this reader is open.
                dr.Close()
            End Using

            sqlText = "INSERT INTO TABLA_CUENTAS_COSTOS (REGISTRO_CUIT, REGISTRO, CODIGO, DESCRIPCION, REGISTRO_CODIGO_SUPERIOR, IMPUTABLE, F_ALTA, USUARIO) " &
                           "VALUES (@REGISTRO_CUIT, @REGISTRO, @CODIGO, @DESCRIPCION, @REGISTRO_CODIGO_SUPERIOR, @IMPUTABLE, @F_ALTA, @USUARIO)"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                ' Integer.MinValue is stored as NULL, meaning no parent.
                ' SELECT_REGISTRO_CODIGO_SUPERIOR reads NULL back as Integer.MinValue.
                If registro_cuenta_superior <> Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", registro_cuenta_superior)
                Else
                    cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@IMPUTABLE", imputable)
                cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
                cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
                cmd.ExecuteNonQuery()
            End Using

            ' Returning inside the Using still disposes the connection, so nothing stays open
            ' after the call.
            Return registro
        End Using
    End Function

    ''' <summary>
    ''' Rewrites the editable columns of one row on its own connection, committing immediately.
    ''' F_ALTA is left as INSERT set it, and F_MODI and USUARIO record this change. Child rows are
    ''' not touched, and a registro that does not exist changes nothing.
    ''' </summary>
    Public Shared Sub UPDATE(registro As Integer, codigo As String, descripcion As String, registro_cuenta_superior As Integer, imputable As Boolean)
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "UPDATE TABLA_CUENTAS_COSTOS " &
            "SET CODIGO = @CODIGO, " &
                 "DESCRIPCION = @DESCRIPCION, " &
                 "REGISTRO_CODIGO_SUPERIOR = @REGISTRO_CODIGO_SUPERIOR, " &
                 "IMPUTABLE = @IMPUTABLE, " &
                 "F_MODI = @F_MODI, USUARIO = @USUARIO " &
                 "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                If registro_cuenta_superior <> Integer.MinValue Then
                    cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", registro_cuenta_superior)
                Else
                    cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", DBNull.Value)
                End If
                cmd.Parameters.AddWithValue("@IMPUTABLE", imputable)
                cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
                cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same check as the cost-centre EXISTE: counts matching codes in the current REGISTRO_CUIT,
    ''' and any count above zero, including duplicates, gives True.
    ''' </summary>
    Public Shared Function EXISTE(codigo As String) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT COUNT(*) " &
                                    "FROM TABLA_CUENTAS_COSTOS " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim rdo As Long

                rdo = cmd.ExecuteScalar
                Return rdo > 0
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counterpart of SELECT_REGISTRO in the cost-centre class. It returns the first REGISTRO read
    ''' with this CODIGO, or Integer.MinValue when none matches, and with duplicate codes the row
    ''' returned is not fixed.
    ''' </summary>
    Public Shared ReadOnly Property REGISTRO(codigo As String) As Integer
        Get
            Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Dim sqlText As String = "SELECT REGISTRO " &
                                        "FROM TABLA_CUENTAS_COSTOS " &
                                        "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO"
                Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@CODIGO", codigo)
                    Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                    If dr.Read Then
                        Return dr.Item(0)
                    Else
                        Return Integer.MinValue
                    End If
                End Using
            End Using
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when no row has this registro.
    ''' </summary>
    Public Shared Function SELECT_CODIGO(registro As Integer) As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT CODIGO " &
                                    "FROM TABLA_CUENTAS_COSTOS " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The registro must exist, because Read is called without testing its result and reading
    ''' Item(0) with no row throws. A NULL parent comes back as Integer.MinValue.
    ''' </summary>
    Public Shared Function SELECT_REGISTRO_CODIGO_SUPERIOR(registro As Integer) As Integer
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT REGISTRO_CODIGO_SUPERIOR " &
                                    "FROM TABLA_CUENTAS_COSTOS " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                If dr.Item(0) IsNot DBNull.Value Then
                    ' Sets the return value without leaving, so dr.Close still runs before the
                    ' method returns.
                    SELECT_REGISTRO_CODIGO_SUPERIOR = dr.Item(0)
                Else
                    SELECT_REGISTRO_CODIGO_SUPERIOR = Integer.MinValue
                End If
                dr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns Nothing when no row has this registro.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(registro As Integer) As String
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT DESCRIPCION " &
                                    "FROM TABLA_CUENTAS_COSTOS " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The BIT arrives as Boolean, and a missing row gives Nothing, which converts to False.
    ''' </summary>
    Public Shared Function SELECT_IMPUTABLE(registro As Integer) As Boolean
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT IMPUTABLE " &
                                    "FROM TABLA_CUENTAS_COSTOS " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Counts direct children only. Grandchildren are not included, and a leaf or an unknown
    ''' registro gives 0.
    ''' </summary>
    Public Shared Function SELECT_COUNT_HIJOS(registro As Integer) As Integer
        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Dim sqlText As String = "SELECT COUNT(*) " &
                                    "FROM TABLA_CUENTAS_COSTOS " &
                                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_CODIGO_SUPERIOR = @REGISTRO_CODIGO_SUPERIOR"
            Using cmd As New SqlClient.SqlCommand(sqlText, cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_CODIGO_SUPERIOR", registro)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
#End Region

End Class
