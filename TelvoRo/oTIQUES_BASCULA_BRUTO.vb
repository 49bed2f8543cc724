' Reads and writes weighing tickets in TIQUES_BASCULA_BRUTO, where each row is keyed by
' REGISTRO_CUIT plus a REGISTRO number that counts up separately for each CUIT. Methods that
' change data run on a SqlTransaction the caller opens and commits. Lookups instead open their own
' connection through CADENA_CONEXION_SQLSERVER(Integer.MinValue). INSERT gets its number from
' ULTIMO_REGISTRO inside the same transaction, so the two must share that transaction.
' Integer.MinValue for the provider and 0 for the operator type mean "no value" and are stored as
' NULL.
Imports System.Data.SqlClient

Public Class oTIQUES_BASCULA_BRUTO

    ''' <summary>
    ''' LEFT JOINs keep a ticket even when its producer type, item, scale or provider has no match,
    ''' so the description columns come back NULL instead of the row being dropped. The item, scale
    ''' and provider joins also match on REGISTRO_CUIT, so a code only resolves within the same
    ''' CUIT. The producer-type description is returned twice, under two different aliases.
    ''' </summary>
    Public Shared SQL As String = "SELECT TIQUES_BASCULA_BRUTO.*, TIPOS_PRODUCTOR_MATERIA_PRIMA.DESCRIPCION AS DESCRIPCION_TIPO_PRODUCTOR, TABLA_ITEMS_VENTA.DESCRIPCION AS DESCRIPCION_MATERIA_PRIMA, TABLA_BASCULAS.DESCRIPCION AS DESCRIPCION_BASCULA, TIPOS_PRODUCTOR_MATERIA_PRIMA.DESCRIPCION AS DESCRIPCION_TIPO_PRODUCTOR_MATERIA_PRIMA FROM TIQUES_BASCULA_BRUTO LEFT JOIN TIPOS_PRODUCTOR_MATERIA_PRIMA ON TIPOS_PRODUCTOR_MATERIA_PRIMA.TIPO = TIQUES_BASCULA_BRUTO.TIPO_PRODUCTOR LEFT JOIN TABLA_ITEMS_VENTA ON TABLA_ITEMS_VENTA.REGISTRO_CUIT = TIQUES_BASCULA_BRUTO.REGISTRO_CUIT AND TABLA_ITEMS_VENTA.CODIGO = TIQUES_BASCULA_BRUTO.CODIGO_MATERIA_PRIMA LEFT JOIN TABLA_BASCULAS ON TABLA_BASCULAS.REGISTRO_CUIT = TIQUES_BASCULA_BRUTO.REGISTRO_CUIT AND TABLA_BASCULAS.NUMERO = TIQUES_BASCULA_BRUTO.NUMERO_BASCULA LEFT JOIN TABLA_PROVEEDORES ON TABLA_PROVEEDORES.REGISTRO_CUIT = TIQUES_BASCULA_BRUTO.REGISTRO_CUIT AND TABLA_PROVEEDORES.NUMERO = TIQUES_BASCULA_BRUTO.NUMERO_PROVEEDOR"

    ''' <summary>
    ''' Builds the table with a composite primary key (REGISTRO_CUIT, REGISTRO), so the same
    ''' REGISTRO can appear under different CUITs. The statement runs in the caller's transaction,
    ''' and SQL Server raises an error if the table already exists.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim CMD_CREATE_STRING As String
        CMD_CREATE_STRING = "CREATE TABLE TIQUES_BASCULA_BRUTO (REGISTRO_CUIT INT NOT NULL, REGISTRO INT NOT NULL, FECHA DATETIME, NUMERO_BASCULA SMALLINT, TIPO_PRODUCTOR TINYINT, NUMERO_PROVEEDOR INT, NOMBRE NVARCHAR(50), TIPO_OPERADOR TINYINT, NUMERO_OPERADOR NVARCHAR(10), CODIGO_MATERIA_PRIMA NVARCHAR(12), PESO_ENTRADA REAL, FECHA_ENTRADA DATETIME, CONDUCTOR NVARCHAR(50), DOMINIO NVARCHAR(10), DOMINIO_ACOPLADO NVARCHAR(20), NUMERO_REMITO NVARCHAR(15), ANULADO BIT, OBSERVACIONES NVARCHAR(128), F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_PY_TIQUES_BRUTO PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"
        Using cmd As New SqlCommand(CMD_CREATE_STRING, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Adds one ticket and returns the REGISTRO it was given. The row is only permanent once the
    ''' caller commits trs. peso_entrada is a Decimal here, but the column is REAL, so the stored
    ''' weight is a single-precision approximation. F_MODI is left NULL on new rows.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlTransaction, ByVal fecha As DateTime, ByVal numero_bascula As Short, ByVal tipo_productor As TiposProductorMateriaPrimaENUM, ByVal numero_proveedor As Integer, ByVal nombre As String, ByVal tipo_operador As Byte, ByVal numero_operador As String, ByVal codigo_materia_primna As String, ByVal peso_entrada As Decimal, ByVal fecha_entrada As DateTime, ByVal conductor As String, ByVal dominio As String, ByVal dominio_acoplado As String, ByVal numero_remito As String, ByVal observacioens As String) As Integer
        Dim registro As Integer
        Dim CMD_INSERT_STRING As String

        ' The next number is the current maximum for this CUIT plus one. For example, if the
        ' highest REGISTRO is 41, the new row gets 42; if the CUIT has no rows yet,
        ' ULTIMO_REGISTRO returns 0 and the row gets 1.
        registro = ULTIMO_REGISTRO(trs) + 1

        CMD_INSERT_STRING = "INSERT INTO TIQUES_BASCULA_BRUTO (REGISTRO_CUIT, REGISTRO, FECHA, NUMERO_BASCULA, TIPO_PRODUCTOR, NUMERO_PROVEEDOR, NOMBRE, TIPO_OPERADOR, NUMERO_OPERADOR, CODIGO_MATERIA_PRIMA, PESO_ENTRADA, FECHA_ENTRADA, CONDUCTOR, DOMINIO, DOMINIO_ACOPLADO, NUMERO_REMITO, ANULADO, OBSERVACIONES, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @REGISTRO, @FECHA, @NUMERO_BASCULA, @TIPO_PRODUCTOR, @NUMERO_PROVEEDOR, @NOMBRE, @TIPO_OPERADOR, @NUMERO_OPERADOR, @CODIGO_MATERIA_PRIMA, @PESO_ENTRADA, @FECHA_ENTRADA, @CONDUCTOR, @DOMINIO, @DOMINIO_ACOPLADO, @NUMERO_REMITO, @ANULADO, @OBSERVACIONES, @F_ALTA, @USUARIO)"
        Using cmd As New SqlCommand(CMD_INSERT_STRING, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
            cmd.Parameters.AddWithValue("@TIPO_PRODUCTOR", tipo_productor)
            ' Integer.MinValue is the "no provider" marker and becomes NULL. Any other value,
            ' including 0, is stored as given. SELECT_NUMERO_PROVEEDOR turns NULL back into
            ' Integer.MinValue, so the marker survives a round trip.
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            ' An operator type of 0 is stored as NULL, so 0 itself can never be saved as a real
            ' operator type.
            If tipo_operador <> 0 Then
                cmd.Parameters.AddWithValue("@TIPO_OPERADOR", tipo_operador)
            Else
                cmd.Parameters.AddWithValue("@TIPO_OPERADOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NUMERO_OPERADOR", numero_operador)
            cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_primna)
            cmd.Parameters.AddWithValue("@PESO_ENTRADA", peso_entrada)
            cmd.Parameters.AddWithValue("@FECHA_ENTRADA", fecha_entrada)
            cmd.Parameters.AddWithValue("@CONDUCTOR", conductor)
            cmd.Parameters.AddWithValue("@DOMINIO", dominio)
            cmd.Parameters.AddWithValue("@DOMINIO_ACOPLADO", dominio_acoplado)
            cmd.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observacioens)
            ' New tickets always start not annulled. Parameters bind by name, so the order in
            ' which they are added does not have to match the column list.
            cmd.Parameters.AddWithValue("@ANULADO", False)
            ' F_ALTA and USUARIO come from the client clock and the current mDB.USUARIO, not from
            ' the caller's arguments.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using
        Return registro
    End Function

    ''' <summary>
    ''' Overwrites every editable column of the row with the given CUIT and registro. If no such row
    ''' exists, nothing changes and no error is raised. F_ALTA is kept; F_MODI and USUARIO are
    ''' stamped with the current time and user.
    ''' </summary>
    Public Shared Sub UPDATE(ByRef trs As SqlTransaction, ByVal registro As Integer, ByVal fecha As DateTime, ByVal numero_bascula As Short, ByVal tipo_productor As TiposProductorMateriaPrimaENUM, ByVal numero_proveedor As Integer, ByVal nombre As String, ByVal tipo_operador As Byte, ByVal numero_operador As String, ByVal codigo_materia_primna As String, ByVal peso_entrada As Decimal, ByVal fecha_entrada As DateTime, ByVal conductor As String, ByVal dominio As String, ByVal dominio_acoplado As String, ByVal numero_remito As String, ByVal observacioens As String)
        Dim CMD_INSERT_STRING As String
        CMD_INSERT_STRING = "UPDATE TIQUES_BASCULA_BRUTO SET FECHA = @FECHA, NUMERO_BASCULA = @NUMERO_BASCULA, TIPO_PRODUCTOR = @TIPO_PRODUCTOR, NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, NOMBRE = @NOMBRE, TIPO_OPERADOR = @TIPO_OPERADOR, NUMERO_OPERADOR = @NUMERO_OPERADOR, CODIGO_MATERIA_PRIMA = @CODIGO_MATERIA_PRIMA, PESO_ENTRADA = @PESO_ENTRADA, FECHA_ENTRADA = @FECHA_ENTRADA, CONDUCTOR = @CONDUCTOR, DOMINIO = @DOMINIO, DOMINIO_ACOPLADO = @DOMINIO_ACOPLADO, NUMERO_REMITO = @NUMERO_REMITO, ANULADO = @ANULADO, OBSERVACIONES = @OBSERVACIONES, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO"
        Using cmd As New SqlCommand(CMD_INSERT_STRING, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
            cmd.Parameters.AddWithValue("@TIPO_PRODUCTOR", tipo_productor)
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            If tipo_operador <> 0 Then
                cmd.Parameters.AddWithValue("@TIPO_OPERADOR", tipo_operador)
            Else
                cmd.Parameters.AddWithValue("@TIPO_OPERADOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@NUMERO_OPERADOR", numero_operador)
            cmd.Parameters.AddWithValue("@CODIGO_MATERIA_PRIMA", codigo_materia_primna)
            cmd.Parameters.AddWithValue("@PESO_ENTRADA", peso_entrada)
            cmd.Parameters.AddWithValue("@FECHA_ENTRADA", fecha_entrada)
            cmd.Parameters.AddWithValue("@CONDUCTOR", conductor)
            cmd.Parameters.AddWithValue("@DOMINIO", dominio)
            cmd.Parameters.AddWithValue("@DOMINIO_ACOPLADO", dominio_acoplado)
            cmd.Parameters.AddWithValue("@NUMERO_REMITO", numero_remito)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observacioens)
            ' ANULADO is written as False, so saving an annulled ticket through this method also
            ' clears its annulled state.
            cmd.Parameters.AddWithValue("@ANULADO", False)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Checks that a ticket exists for this scale and registro. A registro that exists under a
    ''' different NUMERO_BASCULA returns False. It runs on its own connection, outside any caller
    ''' transaction, so it does not see that transaction's uncommitted rows.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_bascula As Short, ByVal registro As Integer) As Boolean
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA_BRUTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_BASCULA = @NUMERO_BASCULA AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_BASCULA", numero_bascula)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' COUNT(*) comes back as an int, so a single matching row already returns True.
                If CType(cmd.ExecuteScalar(), Integer) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Removes the row outright. UPDATE_ANULAR, by contrast, keeps the row and only marks it
    ''' annulled. Deleting a registro that does not exist affects nothing.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal registro As Integer)
        Using cmd = New SqlCommand("DELETE FROM TIQUES_BASCULA_BRUTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Returns the highest REGISTRO for the current CUIT, or 0 if there is none. UPDLOCK with
    ''' HOLDLOCK keeps the range locked until trs ends. Two concurrent INSERTs for the same CUIT
    ''' therefore wait on each other, rather than both reading the same maximum and colliding on the
    ''' primary key.
    ''' </summary>
    Public Shared Function ULTIMO_REGISTRO(ByVal trs As SqlTransaction) As Integer
        Dim ultimo As Integer
        Using cmd = New SqlCommand("SELECT MAX(REGISTRO) FROM TIQUES_BASCULA_BRUTO WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            If dr.Read Then
                ' MAX over no rows still returns one row, holding NULL, so an empty CUIT takes
                ' this path and yields 0.
                If IsDBNull(dr(0)) = False Then
                    ultimo = CInt(dr(0))
                Else
                    ultimo = 0
                End If
            Else
                ultimo = 0
            End If
            ' The reader must be closed before INSERT runs its own command on the same connection.
            ' An open reader would block that next command on a connection that does not allow
            ' multiple active result sets.
            dr.Close()
        End Using
        Return ultimo
    End Function

    ''' <summary>
    ''' Reads the annulled flag of one ticket. The result of dr.Read() is not checked, so a registro
    ''' with no row throws when dr(0) is read. A NULL ANULADO also fails the conversion to Boolean.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(ByVal registro As Integer) As Boolean
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT ANULADO FROM TIQUES_BASCULA_BRUTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                Dim anulado As Boolean = dr(0)
                dr.Close()
                Return anulado
            End Using
        End Using
    End Function

    Public Shared Function SELECT_CODIGO_MATERIA_PRIMA(ByVal registro As Integer) As String
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT CODIGO_MATERIA_PRIMA FROM TIQUES_BASCULA_BRUTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                ' ToString turns a NULL code into an empty string. A missing row still throws,
                ' because the read is unchecked.
                Dim codigo As String = dr(0).ToString
                dr.Close()
                Return codigo
            End Using
        End Using
    End Function

    Public Shared Function SELECT_NUMERO_PROVEEDOR(ByVal registro As Integer) As Integer
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT NUMERO_PROVEEDOR FROM TIQUES_BASCULA_BRUTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                Dim numero_proveedor As Integer
                ' A NULL provider comes back as Integer.MinValue, the same marker INSERT and
                ' UPDATE use to write NULL.
                If dr(0) IsNot DBNull.Value Then
                    numero_proveedor = dr(0)
                Else
                    numero_proveedor = Integer.MinValue
                End If
                dr.Close()
                Return numero_proveedor
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Marks the ticket annulled and replaces OBSERVACIONES with the given text; it does not append
    ''' to it. F_MODI and USUARIO are left unchanged, unlike in UPDATE.
    ''' </summary>
    Public Shared Sub UPDATE_ANULAR(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal observaciones As String)
        Using cmd As New SqlCommand("UPDATE TIQUES_BASCULA_BRUTO SET ANULADO = 1, OBSERVACIONES = @OBSERVACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Reverses UPDATE_ANULAR by setting ANULADO back to 0. It also replaces OBSERVACIONES, and
    ''' likewise leaves F_MODI and USUARIO as they were.
    ''' </summary>
    Public Shared Sub UPDATE_REVERTIR_ANULAR(ByVal trs As SqlTransaction, ByVal registro As Integer, ByVal observaciones As String)
        Using cmd As New SqlCommand("UPDATE TIQUES_BASCULA_BRUTO SET ANULADO = 0, OBSERVACIONES = @OBSERVACIONES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@OBSERVACIONES", observaciones)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Counts rows in TIQUES_BASCULA whose REGISTRO_TIQUE_BASCULA_INICIAL equals this registro
    ''' within the same CUIT. True means at least one ticket in that table points back to this one.
    ''' </summary>
    Public Shared Function EXISTE_TIQUE_BASCULA_NETO(ByVal registro As Integer) As Boolean
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_TIQUE_BASCULA_INICIAL = @REGISTRO_TIQUE_BASCULA_INICIAL", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA_INICIAL", registro)
                Dim cant As Integer = CType(cmd.ExecuteScalar(), Integer)
                Return cant > 0
            End Using
        End Using
    End Function

    Public Shared Function SELECT_TIPO_PRODUCTOR(ByVal registro As Integer) As TiposProductorMateriaPrimaENUM
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT TIPO_PRODUCTOR FROM TIQUES_BASCULA_BRUTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                ' The stored TINYINT is converted to Byte and then cast to the enum. A NULL
                ' TIPO_PRODUCTOR throws, and so does a missing row.
                Dim tipo_productor As TiposProductorMateriaPrimaENUM = CType(CByte(dr(0)), TiposProductorMateriaPrimaENUM)
                dr.Close()
                Return tipo_productor
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Replaces codigo_viejo with codigo_nuevo on every ticket of the current CUIT. This keeps the
    ''' join to TABLA_ITEMS_VENTA in SQL matching after an item code changes. It affects zero or
    ''' many rows and only takes effect when the caller commits.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)
        Dim CMD_INSERT_STRING As String
        CMD_INSERT_STRING = "UPDATE TIQUES_BASCULA_BRUTO SET CODIGO_MATERIA_PRIMA = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_MATERIA_PRIMA = @CODIGO_VIEJO"
        Using cmd As New SqlCommand(CMD_INSERT_STRING, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Reports whether any ticket of this CUIT, annulled or not, references the provider number.
    ''' Passing Integer.MinValue never matches, because that marker is stored as NULL.
    ''' </summary>
    Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TIQUES_BASCULA_BRUTO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                ' The int that COUNT(*) returns is widened to Long here; any count above zero
                ' gives True.
                If CType(cmd.ExecuteScalar(), Long) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

End Class
