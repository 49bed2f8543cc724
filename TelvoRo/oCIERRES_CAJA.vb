''' <summary>
''' Stores and looks up cash-register closure rows in CIERRES_CAJA, with every insert and lookup
''' filtered by the shared REGISTRO_CUIT value. CREATE and INSERT run inside a transaction the
''' caller supplies. The SELECT_ and EXISTE lookups each open, use and dispose their own connection,
''' so they never take part in that transaction. INSERT numbers each new row within its
''' REGISTRO_CUIT and local, writes it, then raises the matching caja's closure counter through
''' oTABLA_CAJAS in the same transaction, so a rollback undoes both. The SQL property is a base
''' query that pairs each closure with its caja description.
''' </summary>
Public Class oCIERRES_CAJA

    Public Shared ReadOnly Property SQL() As String
        Get
            ' The INNER JOIN matches on both REGISTRO_CUIT and the caja number, so a closure whose
            ' caja has no TABLA_CAJAS row under the same REGISTRO_CUIT is left out. Because
            ' CIERRES_CAJA.* follows the alias, callers get every closure column plus
            ' DESCRIPCION_CAJA.
            Dim sql_texto As String = "SELECT TABLA_CAJAS.DESCRIPCION AS DESCRIPCION_CAJA, CIERRES_CAJA.* " & _
                                      "FROM CIERRES_CAJA " & _
                                      "INNER JOIN TABLA_CAJAS ON TABLA_CAJAS.REGISTRO_CUIT = CIERRES_CAJA.REGISTRO_CUIT " & _
                                      "AND TABLA_CAJAS.NUMERO = CIERRES_CAJA.NUMERO_CAJA"
            Return sql_texto
        End Get
    End Property

    ' *****************************************************************************************
    ' ESTRUCTURA DE TABLA
    ' *****************************************************************************************
    Public Shared Sub [CREATE](ByVal trs As SqlClient.SqlTransaction)

        ' creo la tabla
        Dim sql_texto As String = "CREATE TABLE CIERRES_CAJA (" & _
                                    "REGISTRO_CUIT INT NOT NULL, " & _
                                    "NUMERO_LOCAL TINYINT NOT NULL, " & _
                                    "REGISTRO INT NOT NULL, " & _
                                    "NUMERO_CAJA SMALLINT, " & _
                                    "NUMERO_CIERRE INT, " & _
                                    "HORA_CIERRE DATETIME, " & _
                                    "FLAG_ARCHIVAR BIT, " & _
                                    "F_ALTA DATETIME, " & _
                                    "F_MODI DATETIME, " & _
                                    "USUARIO NVARCHAR(30), " & _
                                    "NUMERO_TRANSMISION INT, " & _
                                    "CONSTRAINT PK_CIERRES_CAJA PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)" & _
                                    ")"
        ' creo comando para crear tabla
        Using cmd As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            ' The primary key (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO) is the same scope that
            ' INSERT numbers within. NUMERO_CAJA and NUMERO_CIERRE belong to no key, so the table
            ' itself does not stop two rows from sharing a caja and closure number. The statement
            ' runs on the transaction's connection, so the new table does not survive a rollback
            ' by the caller.
            cmd.ExecuteNonQuery()
        End Using

    End Sub
    ' ----------------------------------------------------------------------------------------

    ' *****************************************************************************************
    ' FUNCIONES DE INSERT
    ' *****************************************************************************************
    Public Shared Function [INSERT](ByVal trs As SqlClient.SqlTransaction, _
                                    ByVal numero_local As Byte, _
                                    ByVal numero_caja As Int16, _
                                    ByVal numero_cierre As Integer, _
                                    ByVal hora_cierre As DateTime) As Integer

        ' obtengo el registro
        Dim registro As Integer
        Dim sql_texto As String
        ' UPDLOCK with HOLDLOCK keeps a range lock on this REGISTRO_CUIT and NUMERO_LOCAL until
        ' the transaction ends. Two concurrent INSERT calls for the same pair therefore cannot
        ' read the same maximum; the second waits until the first commits or rolls back.
        sql_texto = "SELECT ISNULL(MAX(REGISTRO), 0) FROM CIERRES_CAJA WITH (UPDLOCK, HOLDLOCK) " & _
                    "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                    "AND NUMERO_LOCAL = @NUMERO_LOCAL"
        Using cmd2 As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            cmd2.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd2.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            ' ISNULL turns an empty set into 0, so the first row for a pair gets REGISTRO 1. With
            ' an existing maximum of 7, the new row gets 8. Numbering is per local, so two locals
            ' can each hold a REGISTRO 8.
            registro = CInt(cmd2.ExecuteScalar()) + 1
        End Using

        ' inserto
        sql_texto = "INSERT INTO CIERRES_CAJA (" & _
                                "REGISTRO_CUIT, " & _
                                "NUMERO_LOCAL, " & _
                                "REGISTRO, " & _
                                "NUMERO_CAJA, " & _
                                "NUMERO_CIERRE, " & _
                                "HORA_CIERRE, " & _
                                "F_ALTA, " & _
                                "USUARIO, " & _
                                "FLAG_ARCHIVAR, " & _
                                "NUMERO_TRANSMISION" & _
                                ") " & _
                            "VALUES (" & _
                                "@REGISTRO_CUIT, " & _
                                "@NUMERO_LOCAL, " & _
                                "@REGISTRO, " & _
                                "@NUMERO_CAJA, " & _
                                "@NUMERO_CIERRE, " & _
                                "@HORA_CIERRE, " & _
                                "@F_ALTA, " & _
                                "@USUARIO, " & _
                                "@FLAG_ARCHIVAR, " & _
                                "@NUMERO_TRANSMISION" & _
                            ")"
        Using cmd As New SqlClient.SqlCommand(sql_texto, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
            cmd.Parameters.AddWithValue("@NUMERO_CIERRE", numero_cierre)
            cmd.Parameters.AddWithValue("@HORA_CIERRE", hora_cierre)
            ' F_ALTA takes the client machine's clock, not the server's. F_MODI is left NULL on
            ' insert.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
            ' Every closure written here starts with FLAG_ARCHIVAR set to 1.
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' The transmission number is fetched through the same transaction, so it is read as
            ' part of this insert's unit of work.
            cmd.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
            cmd.ExecuteNonQuery()
        End Using

        ' actualizo el contador del último cierre de la caja
        oTABLA_CAJAS.UPDATE_CONTADOR_MAS_UNO(trs, numero_caja)

        ' The returned REGISTRO, together with NUMERO_LOCAL, is the key that SELECT_NUMERO_CIERRE,
        ' SELECT_USUARIO and SELECT_NUMERO_CAJA take to find the row again. The caja counter is
        ' raised only after the insert succeeds, so an exception in the insert leaves the counter
        ' untouched.
        Return registro

    End Function
    ' -----------------------------------------------------------------------------------------

    Public Shared Function SELECT_HORA_CIERRE(ByVal numero_caja As Int16, _
                                              ByVal numero_cierre As Integer) As DateTime
        Dim fecha As DateTime
        ' The closure is found by caja and closure number, not by key. If several rows match, the
        ' first one the reader returns is used.
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Dim sql_texto As String = "SELECT HORA_CIERRE FROM CIERRES_CAJA " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                "AND NUMERO_CAJA = @NUMERO_CAJA " & _
                                "AND NUMERO_CIERRE = @NUMERO_CIERRE"
            Using cmd = New SqlClient.SqlCommand(sql_texto, cn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE", numero_cierre)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    fecha = CDate(dr(0))
                Else
                    ' With no matching row the result is Nothing, which for a DateTime is
                    ' DateTime.MinValue.
                    fecha = Nothing
                End If
                dr.Close()
            End Using
        End Using
        Return fecha
    End Function


    Public Shared Function SELECT_NUMERO_CIERRE(ByVal numero_local As Byte, _
                                              ByVal registro As Integer) As Integer
        Dim numero As Integer
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Dim sql_texto As String = "SELECT NUMERO_CIERRE FROM CIERRES_CAJA " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                "AND REGISTRO = @REGISTRO"
            Using cmd = New SqlClient.SqlCommand(sql_texto, cn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' ExecuteScalar returns the first column of the first row, or Nothing when no row
                ' has this key. Nothing converts to 0 when assigned to the Integer.
                numero = cmd.ExecuteScalar
            End Using
        End Using
        Return numero
    End Function

    Public Shared Function SELECT_USUARIO(ByVal numero_local As Byte, _
                                          ByVal registro As Integer) As String
        Dim usuario As String
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Dim sql_texto As String = "SELECT USUARIO FROM CIERRES_CAJA " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                "AND REGISTRO = @REGISTRO"
            Using cmd = New SqlClient.SqlCommand(sql_texto, cn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' A NULL USUARIO comes back as an empty string, because DBNull's ToString yields
                ' String.Empty.
                usuario = cmd.ExecuteScalar.ToString
            End Using
        End Using
        Return usuario
    End Function

    Public Shared Function SELECT_NUMERO_CAJA(ByVal numero_local As Byte, _
                                              ByVal registro As Integer) As Int16
        Dim numero As Int16
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Dim sql_texto As String = "SELECT NUMERO_CAJA FROM CIERRES_CAJA " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                "AND REGISTRO = @REGISTRO"
            Using cmd = New SqlClient.SqlCommand(sql_texto, cn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' With no row for this key, the caja number comes back as 0.
                numero = cmd.ExecuteScalar
            End Using
        End Using
        Return numero
    End Function

    ''' <summary>
    ''' SELECT_NUMERO_LOCAL and SELECT_REGISTRO work the other way from the key-based lookups. Given
    ''' a caja and closure number, they return parts of the row's key, so a caller can go from the
    ''' caja's numbering to the table's key.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_LOCAL(ByVal numero_caja As Int16, _
                                               ByVal numero_cierre As Integer) As Byte
        Dim numero As Byte
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Dim sql_texto As String = "SELECT NUMERO_LOCAL FROM CIERRES_CAJA " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                "AND NUMERO_CAJA = @NUMERO_CAJA " & _
                                "AND NUMERO_CIERRE = @NUMERO_CIERRE"
            Using cmd = New SqlClient.SqlCommand(sql_texto, cn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE", numero_cierre)
                ' With no match the result is 0. When the same caja and closure number exist under
                ' more than one local, whichever row the server returns first wins.
                numero = cmd.ExecuteScalar
            End Using
        End Using
        Return numero
    End Function

    Public Shared Function SELECT_REGISTRO(ByVal numero_caja As Int16, _
                                           ByVal numero_cierre As Integer) As Integer
        Dim registro As Integer
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Dim sql_texto As String = "SELECT REGISTRO FROM CIERRES_CAJA " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                "AND NUMERO_CAJA = @NUMERO_CAJA " & _
                                "AND NUMERO_CIERRE = @NUMERO_CIERRE"
            Using cmd = New SqlClient.SqlCommand(sql_texto, cn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE", numero_cierre)
                ' As in SELECT_NUMERO_LOCAL, no match gives 0, and the first of several matching
                ' rows is used.
                registro = cmd.ExecuteScalar
            End Using
        End Using
        Return registro
    End Function

    Public Shared Function EXISTE(ByVal numero_local As Byte, _
                                  ByVal numero_caja As Int16, _
                                  ByVal numero_cierre As Integer) As Boolean
        Dim resultado As Boolean
        Using cn2 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn2.Open()
            Dim sql_texto As String = "SELECT COUNT(*) FROM CIERRES_CAJA " & _
                                "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                "AND NUMERO_LOCAL = @NUMERO_LOCAL " & _
                                "AND NUMERO_CAJA = @NUMERO_CAJA " & _
                                "AND NUMERO_CIERRE = @NUMERO_CIERRE"
            Using cmd = New SqlClient.SqlCommand(sql_texto, cn2)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
                cmd.Parameters.AddWithValue("@NUMERO_CIERRE", numero_cierre)
                ' COUNT(*) comes back boxed; CLng widens it, and any count above 0 means the
                ' closure exists. Unlike SELECT_HORA_CIERRE, this match also requires the local,
                ' so the same caja and closure number under another local gives False.
                If CLng(cmd.ExecuteScalar) > 0 Then
                    resultado = True
                Else
                    resultado = False
                End If
            End Using
        End Using
        Return resultado
    End Function

End Class
