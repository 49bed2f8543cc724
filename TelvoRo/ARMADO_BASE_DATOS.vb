' Creates, writes and reads two SQL Server tables: DIARIO_TESORERIA, a journal keyed by CUIT
' register, local number and a sequential register, and TABLA_PROVEEDORES_OPERADOR_INYM, which
' holds operator numbers per supplier number and type. The CREATE, INSERT, UPDATE and DELETE
' methods take the caller's SqlTransaction and run every command on its connection, so the caller
' decides commit or rollback. The SELECT and EXISTE methods open their own connection outside that
' transaction. A journal insert takes its register from SELECT_MAX_REGISTRO and then writes
' imputation lines through oDIARIO_TESORERIA_IMPUTACIONES, and a journal delete removes both.
' Every query filters on mDB.REGISTRO_CUIT, so several CUIT registers can share these tables.
Imports System.Data.SqlClient

Public Class oDIARIO_TESORERIA
    Public Shared Sub CREATE(trs As SqlTransaction)

        'CREATE TABLE
        Dim SQL As String

        ' The primary key (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO) makes REGISTRO a counter per
        ' CUIT and local, and that is the scope SELECT_MAX_REGISTRO numbers within. F_MODI is
        ' created here but INSERT leaves it NULL.
        SQL = "CREATE TABLE DIARIO_TESORERIA (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INTEGER NOT NULL, FECHA DATETIME, TIPO_MOVIMIENTO TINYINT, NUMERO_LOCAL_MOVIMIENTO TINYINT, REGISTRO_MOVIMIENTO INT, COMPROBANTE_TIPO NVARCHAR(80), COMPROBANTE_LETRA NVARCHAR(1), COMPROBANTE_NUMERO1 INT, COMPROBANTE_NUMERO2 INT, NUMERO_CLIENTE INT, NUMERO_PROVEEDOR INT, TIPO_DOCUMENTO SMALLINT, NUMERO_DOCUMENTO NVARCHAR(15), NOMBRE NVARCHAR(50), DESCRIPCION NVARCHAR(255), F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), FLAG_ARCHIVAR BIT, NUMERO_TRANSMISION INT, CONSTRAINT PK_DIARIO_TESORERIA PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"

        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ''INDICES
        Using cmd_CREATE_INDEX_1 As New SqlCommand("CREATE INDEX IX_FECHA ON DIARIO_TESORERIA (FECHA)", trs.Connection, trs)
            cmd_CREATE_INDEX_1.ExecuteNonQuery()
        End Using

        Using cmd_CREATE_INDEX_2 As New SqlCommand("CREATE INDEX IX_NUMERO_PROVEEDOR ON DIARIO_TESORERIA (NUMERO_PROVEEDOR)", trs.Connection, trs)
            cmd_CREATE_INDEX_2.ExecuteNonQuery()
        End Using

        Using cmd_CREATE_INDEX_3 As New SqlCommand("CREATE INDEX IX_NUMERO_CLIENTE ON DIARIO_TESORERIA (NUMERO_CLIENTE)", trs.Connection, trs)
            cmd_CREATE_INDEX_3.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Writes one journal row and returns the REGISTRO it was given. Call it inside the transaction
    ''' that should own the new number, because the lock taken in SELECT_MAX_REGISTRO lasts until
    ''' trs ends. The Object parameters accept Nothing, DBNull.Value or Integer.MinValue to mean "no
    ''' value".
    ''' </summary>
    Public Shared Function INSERT(trs As SqlTransaction, fecha As Date, tipo_movimiento As mTiposGeneral.TiposMovimientosTesoreriaENUM, numero_local_movimiento As Byte, registro_movimiento As Integer,
                                 comprobante_tipo As String, comprobante_letra As String, comprobante_numero1 As Object, comprobante_numero2 As Object,
                                 numero_cliente As Object, numero_proveedor As Object,
                                 tipo_documento As Int16, numero_documento As String, nombre As String, descripcion As String,
                                 dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA) As Integer

        ' The number comes from the current CUIT and mDB.P_NUMERO_LOCAL, never from
        ' numero_local_movimiento. If the highest existing REGISTRO is 41, this row gets 42. On an
        ' empty table it gets 0 + 1 = 1.
        Dim registro As Integer = SELECT_MAX_REGISTRO(trs) + 1

        Dim SQL As String
        SQL = "INSERT INTO DIARIO_TESORERIA (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, FECHA, TIPO_MOVIMIENTO, NUMERO_LOCAL_MOVIMIENTO, REGISTRO_MOVIMIENTO, COMPROBANTE_TIPO, COMPROBANTE_LETRA, COMPROBANTE_NUMERO1, COMPROBANTE_NUMERO2, NUMERO_CLIENTE, NUMERO_PROVEEDOR, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NOMBRE, DESCRIPCION, F_ALTA, USUARIO, FLAG_ARCHIVAR, NUMERO_TRANSMISION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @FECHA, @TIPO_MOVIMIENTO, @NUMERO_LOCAL_MOVIMIENTO, @REGISTRO_MOVIMIENTO, @COMPROBANTE_TIPO, @COMPROBANTE_LETRA, @COMPROBANTE_NUMERO1, @COMPROBANTE_NUMERO2, @NUMERO_CLIENTE, @NUMERO_PROVEEDOR, @TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, @NOMBRE, @DESCRIPCION, @F_ALTA, @USUARIO, @FLAG_ARCHIVAR, @NUMERO_TRANSMISION)"

        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)

            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            ' The enum goes in as its underlying numeric value and is stored in the TINYINT
            ' column.
            cmd.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_MOVIMIENTO", numero_local_movimiento)
            cmd.Parameters.AddWithValue("@REGISTRO_MOVIMIENTO", registro_movimiento)
            cmd.Parameters.AddWithValue("@COMPROBANTE_TIPO", comprobante_tipo)
            cmd.Parameters.AddWithValue("@COMPROBANTE_LETRA", comprobante_letra)

            ' This nested test repeats for the four nullable numbers. Nothing, DBNull.Value and
            ' Integer.MinValue all become DBNull.Value, and any other value is passed through
            ' unchanged. CInt runs only after the null checks, so a value that cannot convert to
            ' Integer throws here and the row is not inserted.
            If comprobante_numero1 IsNot Nothing Then
                If comprobante_numero1 IsNot DBNull.Value Then
                    If CInt(comprobante_numero1) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", comprobante_numero1)
                    Else
                        cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO1", DBNull.Value)
            End If

            If comprobante_numero2 IsNot Nothing Then
                If comprobante_numero2 IsNot DBNull.Value Then
                    If CInt(comprobante_numero2) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", comprobante_numero2)
                    Else
                        cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@COMPROBANTE_NUMERO2", DBNull.Value)
            End If

            If numero_cliente IsNot Nothing Then
                If numero_cliente IsNot DBNull.Value Then
                    If CInt(numero_cliente) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                    Else
                        cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
            End If

            If numero_proveedor IsNot Nothing Then
                If numero_proveedor IsNot DBNull.Value Then
                    If CInt(numero_proveedor) <> Integer.MinValue Then
                        cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                    Else
                        cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
                    End If
                Else
                    cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
                End If
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If

            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)

            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)

            ' F_ALTA takes the local clock of this machine, not the server time.
            cmd.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            ' New rows are always written with FLAG_ARCHIVAR set to True.
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' The transmission number is read through the same trs, so it follows the commit or
            ' rollback of this insert.
            cmd.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
            cmd.ExecuteNonQuery()

        End Using

        ' Imputation lines are written only after the header row exists, and they use the same
        ' local and register. If dsASIENTOS_TESORERIA is Nothing, only the header row is written.
        If dsASIENTOS_TESORERIA IsNot Nothing Then
            oDIARIO_TESORERIA_IMPUTACIONES.INSERT(trs, mDB.P_NUMERO_LOCAL, registro, dsASIENTOS_TESORERIA.ASIENTOS_TESORERIA_IMPUTACIONES)
        End If

        Return registro
    End Function

    ''' <summary>
    ''' Removes one journal row and then its imputation lines, both inside trs, so a rollback
    ''' restores both. Unlike INSERT, the local number comes from the caller, which lets this delete
    ''' rows of locals other than mDB.P_NUMERO_LOCAL.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlTransaction, numero_local As Byte, registro As Integer)

        'borro el diario + sus imputaciones

        Using cmd_DELETE_DIARIO As New SqlCommand("DELETE FROM DIARIO_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd_DELETE_DIARIO.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_DELETE_DIARIO.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd_DELETE_DIARIO.Parameters.AddWithValue("@REGISTRO", registro)
            cmd_DELETE_DIARIO.ExecuteNonQuery()
        End Using

        oDIARIO_TESORERIA_IMPUTACIONES.DELETE(trs, numero_local, registro)

    End Sub

    ''' <summary>
    ''' UPDLOCK with HOLDLOCK keeps a range lock on the rows read until trs ends. A second
    ''' transaction reading the same CUIT and local must wait, so both cannot get the same MAX and
    ''' insert a duplicate key. ISNULL turns the MAX of no rows into 0.
    ''' </summary>
    Public Shared Function SELECT_MAX_REGISTRO(trs As SqlTransaction) As Integer

        Dim ret As Integer
        Using cmd_SELECT_MAX_REGISTRO_DIARIO_TESORERIA As New SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) FROM DIARIO_TESORERIA WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
            cmd_SELECT_MAX_REGISTRO_DIARIO_TESORERIA.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_SELECT_MAX_REGISTRO_DIARIO_TESORERIA.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            ret = CInt(cmd_SELECT_MAX_REGISTRO_DIARIO_TESORERIA.ExecuteScalar())
        End Using
        Return ret

    End Function

    ''' <summary>
    ''' Reads the name of one journal row on a separate connection, so rows that trs has written but
    ''' not yet committed are not part of this read.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(numero_local As Byte, registro As Integer) As String

        Dim ret As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT NOMBRE FROM DIARIO_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' ExecuteScalar yields the first column of the first row. A NULL NOMBRE converts
                ' to an empty string here.
                ret = cmd.ExecuteScalar.ToString
            End Using
        End Using

        Return ret
    End Function

    ''' <summary>
    ''' Looks up a name by document type and number across every local of the current CUIT. TOP 1
    ''' has no ORDER BY, so when several rows match, any one of their names may be returned.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE(tipo_documento As mTiposGeneral.TiposDocumentoENUM, numero_documento As String) As String

        Dim ret As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT TOP 1 NOMBRE FROM DIARIO_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                   " AND TIPO_DOCUMENTO = @TIPO_DOCUMENTO AND NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                ' The enum is sent as Short to match the SMALLINT column.
                cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", CShort(tipo_documento))
                ' A Nothing document number is searched as an empty string instead of being sent
                ' as a null parameter.
                cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", If(numero_documento, ""))

                ' Convert.ToString gives an empty string when no row matches, so callers get ""
                ' and not Nothing.
                ret = Convert.ToString(cmd.ExecuteScalar())
            End Using
        End Using

        Return ret
    End Function

    ''' <summary>
    ''' Returns Integer.MinValue when no row exists or the column is NULL. This is the same sentinel
    ''' INSERT accepts as "no value", so callers can tell the two cases apart from a real number
    ''' only by that value.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_CIERRE_CAJA(numero_local As Byte, registro As Integer) As Integer

        Dim ret As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT NUMERO_CIERRE_CAJA FROM DIARIO_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)

                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If dr(0) IsNot DBNull.Value Then
                        ret = CType(dr(0), Integer)
                    Else
                        ret = Integer.MinValue
                    End If
                Else
                    ret = Integer.MinValue
                End If
                dr.Close()
            End Using
        End Using

        Return ret
    End Function

    ''' <summary>
    ''' Counts journal rows that reference the client across all locals of the current CUIT. Any
    ''' count above zero means the client is in use. The IX_NUMERO_CLIENTE index supports this
    ''' filter.
    ''' </summary>
    Public Shared Function EXISTE_CLIENTE(numero_cliente As Integer) As Boolean

        Dim ret As Boolean = False
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM DIARIO_TESORERIA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_CLIENTE = @NUMERO_CLIENTE", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
                ' CType converts the boxed Integer that COUNT(*) returns into Long.
                Dim qty As Long = CType(cmd.ExecuteScalar(), Long)
                If qty > 0 Then
                    ret = True
                Else
                    ret = False
                End If
            End Using
        End Using

        Return ret
    End Function

End Class

Public Class oTABLA_PROVEEDORES_OPERADOR_INYM
    Public Shared Sub CREATE(trs As SqlTransaction)

        'CREATE TABLE
        Dim SQL As String

        ' The key (REGISTRO_CUIT, NUMERO, TIPO) allows at most one operator number per supplier
        ' and type.
        SQL = "CREATE TABLE TABLA_PROVEEDORES_OPERADOR_INYM (REGISTRO_CUIT INTEGER NOT NULL, NUMERO INTEGER NOT NULL, TIPO TINYINT NOT NULL, NUMERO_OPERADOR NVARCHAR(10), CONSTRAINT PK_TABLA_PROVEEDORES_OPERADOR_INYM PRIMARY KEY (REGISTRO_CUIT, NUMERO, TIPO))"

        Using cmd As New SqlCommand(SQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Replaces the whole set of operator numbers for one supplier: it deletes them all and then
    ''' inserts again from dt. dt must have TIPO and NUMERO_OPERADOR columns. An empty dt, or one
    ''' whose operator numbers are all blank, leaves the supplier with no rows.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlTransaction, numero As Integer, dt As DataTable)

        'borro existentes
        Using cmd_DELETE As New SqlCommand("DELETE FROM TABLA_PROVEEDORES_OPERADOR_INYM WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)
            cmd_DELETE.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_DELETE.Parameters.AddWithValue("@NUMERO", numero)
            cmd_DELETE.ExecuteNonQuery()
        End Using

        'inserto los que tienen numero de operador
        For Each dr As DataRow In dt.Rows
            ' A blank or DBNull operator number gives "" from ToString, so that type is left out
            ' and not stored as an empty value. Two rows in dt with the same TIPO break the
            ' primary key, and the exception leaves trs for the caller to roll back.
            If dr("NUMERO_OPERADOR").ToString <> "" Then
                Using cmd_INSERT As New SqlCommand("INSERT INTO TABLA_PROVEEDORES_OPERADOR_INYM (REGISTRO_CUIT, NUMERO, TIPO, NUMERO_OPERADOR) VALUES (@REGISTRO_CUIT, @NUMERO, @TIPO, @NUMERO_OPERADOR)", trs.Connection, trs)
                    cmd_INSERT.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd_INSERT.Parameters.AddWithValue("@NUMERO", numero)
                    cmd_INSERT.Parameters.AddWithValue("@TIPO", dr("TIPO"))
                    cmd_INSERT.Parameters.AddWithValue("@NUMERO_OPERADOR", dr("NUMERO_OPERADOR"))
                    cmd_INSERT.ExecuteNonQuery()
                End Using
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes every type row for the supplier inside trs, for example when the supplier itself is
    ''' deleted in the same transaction.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlTransaction, numero As Integer)
        Using cmd_DELETE As New SqlCommand("DELETE FROM TABLA_PROVEEDORES_OPERADOR_INYM WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)
            cmd_DELETE.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd_DELETE.Parameters.AddWithValue("@NUMERO", numero)
            cmd_DELETE.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns "" both when no row exists for the supplier and type and when NUMERO_OPERADOR is
    ''' NULL, so callers cannot tell the two apart.
    ''' </summary>
    Public Shared Function SELECT_NUMERO_OPERADOR(numero As Integer, tipo_operador As Byte) As String
        Dim numero_operador As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd_SELECT_NUMERO_OPERADOR As New SqlCommand("SELECT NUMERO_OPERADOR FROM TABLA_PROVEEDORES_OPERADOR_INYM WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO AND TIPO = @TIPO", cn)
                cmd_SELECT_NUMERO_OPERADOR.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd_SELECT_NUMERO_OPERADOR.Parameters.AddWithValue("@NUMERO", numero)
                cmd_SELECT_NUMERO_OPERADOR.Parameters.AddWithValue("@TIPO", tipo_operador)
                Dim dr As SqlDataReader = cmd_SELECT_NUMERO_OPERADOR.ExecuteReader
                If dr.Read Then
                    numero_operador = dr(0).ToString
                Else
                    numero_operador = ""
                End If
                dr.Close()
            End Using
        End Using

        Return numero_operador
    End Function

    ''' <summary>
    ''' Counts how many types have an operator number for this supplier. Because of the key, each
    ''' type counts at most once.
    ''' </summary>
    Public Shared Function SELECT_COUNT(numero As Integer) As Integer
        Dim ret As Integer

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd_SELECT_COUNT As New SqlCommand("SELECT COUNT(*) FROM TABLA_PROVEEDORES_OPERADOR_INYM WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
                cmd_SELECT_COUNT.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd_SELECT_COUNT.Parameters.AddWithValue("@NUMERO", numero)
                ret = CInt(cmd_SELECT_COUNT.ExecuteScalar())
            End Using
        End Using

        Return ret
    End Function

    ''' <summary>
    ''' ExecuteScalar reads the first row only. A supplier with several types gets one of them, with
    ''' no set order. When there is no row, ExecuteScalar returns Nothing and CByte turns that into
    ''' 0.
    ''' </summary>
    Public Shared Function SELECT_TIPO(numero As Integer) As Byte
        Dim tipo As Byte

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using cmd_SELECT_COUNT As New SqlCommand("SELECT TIPO FROM TABLA_PROVEEDORES_OPERADOR_INYM WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
                cmd_SELECT_COUNT.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd_SELECT_COUNT.Parameters.AddWithValue("@NUMERO", numero)
                tipo = CByte(cmd_SELECT_COUNT.ExecuteScalar())
            End Using
        End Using

        Return tipo
    End Function

End Class
