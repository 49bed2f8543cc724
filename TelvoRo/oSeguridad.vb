''' <summary>
''' Creates, seeds and maintains three SQL Server tables for access control: permission flags per
''' group, system, menu and module; user accounts with a stored password string, a name and a
''' protected flag; and links between users and groups. Write methods take an open SqlTransaction
''' and run on trs.Connection inside it, so the caller owns commit, rollback and connection
''' lifetime, and multi-step changes succeed or fail together. Read methods open and dispose their
''' own connection and return one value. Each CREATE builds its table and then runs that class's
''' initializer in the same transaction, which leaves a SUPERVISOR user in the SUPERVISORES group
''' and an empty permission table.
''' </summary>
Public Class oSEGURIDAD_PERMISOS
    ''' <summary>
    ''' The other members of this class all target SEGURIDAD_PERMISOS, so this must run first. The
    ''' composite primary key allows one row per group, system, menu and module combination, so
    ''' inserting the same four values twice raises a key violation.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
        Dim SQL_STRING As String = "CREATE TABLE SEGURIDAD_PERMISOS " + _
            "(GRUPO NVARCHAR(50), " + _
            "SISTEMA NVARCHAR(50), " + _
            "MENU NVARCHAR(50), " + _
            "MODULO NVARCHAR(100), " + _
            "INGRESO BIT, " + _
            "AGREGAR BIT, " + _
            "MODIFICAR BIT, " + _
            "BORRAR BIT, " + _
            "IMPRIMIR BIT, " + _
            "CONSTRAINT PK_SEGURIDAD_PERMISOS PRIMARY KEY (GRUPO, SISTEMA, MENU, MODULO))"
        Using _SqlCommand As New SqlClient.SqlCommand(SQL_STRING, trs.Connection, trs)
            _SqlCommand.ExecuteNonQuery()
        End Using
        ' INICIALIZA needs the table, so it runs after the CREATE TABLE and in the same
        ' transaction. On a fresh table its delete removes nothing, and a rollback of trs undoes
        ' both the creation and the initialization.
        INICIALIZA(trs)
    End Sub
    ''' <summary>
    ''' Adds one permission row with its five flags. If the four key values match an existing row,
    ''' ExecuteNonQuery raises a SqlException, and trs is left for the caller to roll back.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, grupo As String, sistema As String, menu As String, modulo As String, ingreso As Boolean, agregar As Boolean, modificar As Boolean, borrar As Boolean, imprimir As Boolean)
        Using _SqlCommand As New SqlClient.SqlCommand("INSERT INTO SEGURIDAD_PERMISOS " + _
            "(GRUPO, SISTEMA, MENU, MODULO, INGRESO, AGREGAR, MODIFICAR, BORRAR, IMPRIMIR) " + _
            "VALUES (@GRUPO, @SISTEMA, @MENU, @MODULO, @INGRESO, @AGREGAR, @MODIFICAR, @BORRAR, @IMPRIMIR)", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
            _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
            _SqlCommand.Parameters.AddWithValue("@MENU", menu)
            _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
            _SqlCommand.Parameters.AddWithValue("@INGRESO", ingreso)
            _SqlCommand.Parameters.AddWithValue("@AGREGAR", agregar)
            _SqlCommand.Parameters.AddWithValue("@MODIFICAR", modificar)
            _SqlCommand.Parameters.AddWithValue("@BORRAR", borrar)
            _SqlCommand.Parameters.AddWithValue("@IMPRIMIR", imprimir)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Overwrites all five flags of the row that matches the full key; the key columns are never
    ''' changed here. If no row matches, zero rows are affected and no error is raised, so a missing
    ''' permission is not created by this call.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction, grupo As String, sistema As String, menu As String, modulo As String, ingeso As Boolean, agregar As Boolean, modificar As Boolean, borrar As Boolean, imprimir As Boolean)
        Using _SqlCommand As New SqlClient.SqlCommand("UPDATE SEGURIDAD_PERMISOS " + _
            "SET INGRESO = @INGRESO, " + _
            "AGREGAR = @AGREGAR, " + _
            "MODIFICAR = @MODIFICAR, " + _
            "BORRAR = @BORRAR, " + _
            "IMPRIMIR = @IMPRIMIR " + _
            "WHERE GRUPO = @GRUPO " + _
            "AND SISTEMA = @SISTEMA " + _
            "AND MENU = @MENU " + _
            "AND MODULO = @MODULO", trs.Connection, trs)
            ' SqlClient matches parameters by name, so adding them in a different order from the
            ' statement text makes no difference.
            _SqlCommand.Parameters.AddWithValue("@INGRESO", ingeso)
            _SqlCommand.Parameters.AddWithValue("@AGREGAR", agregar)
            _SqlCommand.Parameters.AddWithValue("@MODIFICAR", modificar)
            _SqlCommand.Parameters.AddWithValue("@BORRAR", borrar)
            _SqlCommand.Parameters.AddWithValue("@IMPRIMIR", imprimir)
            _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
            _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
            _SqlCommand.Parameters.AddWithValue("@MENU", menu)
            _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Removes the single row for one group on one module. Zero matching rows is not an error.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, grupo As String, sistema As String, menu As String, modulo As String)
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_PERMISOS " + _
            "WHERE GRUPO = @GRUPO AND SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
            _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
            _SqlCommand.Parameters.AddWithValue("@MENU", menu)
            _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' This overload has no group argument, so it deletes the module's row for every group under
    ''' that system and menu in one statement.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, sistema As String, menu As String, modulo As String)
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_PERMISOS " + _
            "WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
            _SqlCommand.Parameters.AddWithValue("@MENU", menu)
            _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' This overload takes no transaction and writes nothing. It counts the rows for the full key
    ''' and returns True when one exists. Because of the primary key, the count is 0 or 1.
    ''' </summary>
    Public Shared Function INSERT(grupo As String, sistema As String, menu As String, modulo As String) As Boolean
        Dim contador As Integer
        ' Reads open their own connection instead of joining a transaction, so they do not see
        ' changes that are still uncommitted in a caller's trs.
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT COUNT(*) FROM SEGURIDAD_PERMISOS " + _
                "WHERE GRUPO = @GRUPO AND SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
                _SqlCommand.Parameters.AddWithValue("@MENU", menu)
                _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
                ' COUNT(*) always returns exactly one row, so ExecuteScalar never yields Nothing
                ' here.
                contador = _SqlCommand.ExecuteScalar
                If contador > 0 Then
                    INSERT = True
                Else
                    INSERT = False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the AGREGAR flag for one key. When no row matches, ExecuteScalar returns Nothing,
    ''' which converts to False, so a group without a row is refused. A row whose AGREGAR is NULL
    ''' returns DBNull, which cannot convert to Boolean and raises an InvalidCastException.
    ''' </summary>
    Public Shared Function AGREGAR(grupo As String, sistema As String, menu As String, modulo As String) As Boolean
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT AGREGAR FROM SEGURIDAD_PERMISOS " + _
                "WHERE GRUPO = @GRUPO AND SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
                _SqlCommand.Parameters.AddWithValue("@MENU", menu)
                _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
                AGREGAR = _SqlCommand.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Uses the same lookup as AGREGAR, for the MODIFICAR flag. A missing row gives False, and a
    ''' NULL column raises on conversion.
    ''' </summary>
    Public Shared Function MODIFICAR(grupo As String, sistema As String, menu As String, modulo As String) As Boolean
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT MODIFICAR FROM SEGURIDAD_PERMISOS " + _
                "WHERE GRUPO = @GRUPO AND SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
                _SqlCommand.Parameters.AddWithValue("@MENU", menu)
                _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
                MODIFICAR = _SqlCommand.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Uses the same lookup pattern, for the BORRAR flag. A missing row gives False, and a NULL
    ''' column raises on conversion.
    ''' </summary>
    Public Shared Function BORRAR(grupo As String, sistema As String, menu As String, modulo As String) As Boolean
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT BORRAR FROM SEGURIDAD_PERMISOS " + _
                "WHERE GRUPO = @GRUPO AND SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
                _SqlCommand.Parameters.AddWithValue("@MENU", menu)
                _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
                BORRAR = _SqlCommand.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Uses the same lookup pattern, for the IMPRIMIR flag. A missing row gives False, and a NULL
    ''' column raises on conversion.
    ''' </summary>
    Public Shared Function IMPRIMIR(grupo As String, sistema As String, menu As String, modulo As String) As Boolean
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT IMPRIMIR FROM SEGURIDAD_PERMISOS " + _
                "WHERE GRUPO = @GRUPO AND SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
                _SqlCommand.Parameters.AddWithValue("@MENU", menu)
                _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
                IMPRIMIR = _SqlCommand.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Uses the same lookup pattern, for the INGRESO flag. A missing row gives False, and a NULL
    ''' column raises on conversion.
    ''' </summary>
    Public Shared Function INGRESO(grupo As String, sistema As String, menu As String, modulo As String) As Boolean
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT INGRESO FROM SEGURIDAD_PERMISOS " + _
                "WHERE GRUPO = @GRUPO AND SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
                _SqlCommand.Parameters.AddWithValue("@MENU", menu)
                _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
                INGRESO = _SqlCommand.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Removes every permission row for all groups. The delete is part of trs, so a rollback
    ''' restores the rows.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_PERMISOS", trs.Connection, trs)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Renames a module for every group under one system and menu in a single statement. If any
    ''' group already has a row named nuevo_modulo under that system and menu, the primary key
    ''' rejects the statement and no row is renamed.
    ''' </summary>
    Public Shared Sub UPDATE_MODULO(trs As SqlClient.SqlTransaction, sistema As String, menu As String, modulo As String, nuevo_modulo As String)
        Using _SqlCommand As New SqlClient.SqlCommand("UPDATE SEGURIDAD_PERMISOS SET MODULO = @NUEVO_MODULO " + _
            "WHERE SISTEMA = @SISTEMA AND MENU = @MENU AND MODULO = @MODULO", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
            _SqlCommand.Parameters.AddWithValue("@MENU", menu)
            _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
            _SqlCommand.Parameters.AddWithValue("@NUEVO_MODULO", nuevo_modulo)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Replaces the target group's permissions under one system and menu with a copy of the source
    ''' group's rows, keeping each module and its flags unchanged. Both steps run in trs.
    ''' </summary>
    Public Shared Sub COPIAR_GRUPO(trs As SqlClient.SqlTransaction, grupo_de As String, grupo_a As String, sistema As String, menu As String, modulo As String)
        ' Primero lo borramos
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_PERMISOS " + _
            "WHERE GRUPO = @GRUPO_A AND SISTEMA = @SISTEMA AND MENU = @MENU", trs.Connection, trs)
            ' The delete removes every module of grupo_a in that menu, not only modulo. It has to
            ' come first, because copying onto keys that already exist would break the primary
            ' key. Example: if grupo_de has modules A and B and grupo_a has B and C, then after
            ' both steps grupo_a holds exactly A and B, with grupo_de's flags.
            _SqlCommand.Parameters.AddWithValue("@GRUPO_A", grupo_a)
            _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
            _SqlCommand.Parameters.AddWithValue("@MENU", menu)
            _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
            _SqlCommand.ExecuteNonQuery()
        End Using
        ' Luego copiamos el nuevo grupo
        Using _SqlCommand As New SqlClient.SqlCommand("INSERT INTO SEGURIDAD_PERMISOS " + _
         "(GRUPO, SISTEMA, MENU, MODULO, INGRESO, AGREGAR, MODIFICAR, BORRAR, IMPRIMIR) " + _
         " " + _
         "SELECT @GRUPO_A , SISTEMA, MENU, MODULO, INGRESO, AGREGAR, MODIFICAR, BORRAR, IMPRIMIR" + _
         " " + _
         "FROM SEGURIDAD_PERMISOS WHERE GRUPO = @GRUPO_DE AND SISTEMA = @SISTEMA AND MENU = @MENU", trs.Connection, trs)
            ' The SELECT reads grupo_de rows and writes them with GRUPO set to grupo_a. When
            ' grupo_de equals grupo_a, the preceding delete has already removed those rows, so
            ' nothing is copied and the group ends with no rows in that menu.
            _SqlCommand.Parameters.AddWithValue("@GRUPO_DE", grupo_de)
            _SqlCommand.Parameters.AddWithValue("@GRUPO_A", grupo_a)
            _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
            _SqlCommand.Parameters.AddWithValue("@MENU", menu)
            _SqlCommand.Parameters.AddWithValue("@MODULO", modulo)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
End Class

''' <summary>
''' USUARIO is the key, so each user name appears once. The columns hold up to 20 characters for the
''' user and 50 for the password string and the name.
''' </summary>
Public Class oSEGURIDAD_USUARIOS
    ''' <summary>
    ''' The table is created through trs, and then INICIALIZA_SEGURIDAD_USUARIOS seeds the
    ''' SUPERVISOR account in the same transaction.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Dim SQL_STRING As String = _
                "CREATE TABLE SEGURIDAD_USUARIOS " + _
                "(USUARIO NVARCHAR(20), " + _
                "CONTRASENIA NVARCHAR(50), " + _
                "NOMBRE NVARCHAR(50), " + _
                "PROTEGIDO BIT, " + _
                "CONSTRAINT SEGURIDAD_USUARIOSPrimaryKey PRIMARY KEY (USUARIO))"
            Using _SqlCommand As New SqlClient.SqlCommand(SQL_STRING, trs.Connection, trs)
                _SqlCommand.ExecuteNonQuery()
            End Using
        End Using
        INICIALIZA_SEGURIDAD_USUARIOS(trs)
    End Sub
    ''' <summary>
    ''' Stores the password argument exactly as passed. INICIALIZA_SEGURIDAD_USUARIOS passes an
    ''' EncriptaDES result, so anything compared with SELECT_SEGURIDAD_USUARIOS_PASSWORD must be in
    ''' that same encoded form. A repeated user name violates the primary key.
    ''' </summary>
    Public Shared Sub INSERT_SEGURIDAD_USUARIOS(trs As SqlClient.SqlTransaction, usuario As String, password As String, nombre As String, protegido As Boolean)
        Using _SqlCommand As New SqlClient.SqlCommand("INSERT INTO SEGURIDAD_USUARIOS " + _
            "(USUARIO, CONTRASENIA, NOMBRE, PROTEGIDO) VALUES (@USUARIO, @CONTRASENIA, @NOMBRE, @PROTEGIDO)", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
            _SqlCommand.Parameters.AddWithValue("@CONTRASENIA", password)
            _SqlCommand.Parameters.AddWithValue("@NOMBRE", nombre)
            _SqlCommand.Parameters.AddWithValue("@PROTEGIDO", protegido)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Deletes the account and then its group links, both in trs, so the caller can roll back the
    ''' pair together. Permission rows are keyed by group, not by user, so they stay untouched.
    ''' </summary>
    Public Shared Sub DELETE_SEGURIDAD_USUARIOS(trs As SqlClient.SqlTransaction, usuario As String)
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_USUARIOS " + _
            "WHERE USUARIO = @USUARIO", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
            _SqlCommand.ExecuteNonQuery()
        End Using
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_USUARIOS_GRUPOS " + _
            "WHERE USUARIO = @USUARIO", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' USUARIO is the primary key, so the count is 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE_SEGURIDAD_USUARIOS(usuario As String) As Boolean
        Dim contador As Integer
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT COUNT(*) FROM SEGURIDAD_USUARIOS " + _
                "WHERE USUARIO = @USUARIO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
                contador = _SqlCommand.ExecuteScalar
                If contador > 0 Then
                    EXISTE_SEGURIDAD_USUARIOS = True
                Else
                    EXISTE_SEGURIDAD_USUARIOS = False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns "" both when the user does not exist and when NOMBRE is NULL, because
    ''' DBNull.ToString gives an empty string. The result cannot tell these two cases apart.
    ''' </summary>
    Public Shared Function SELECT_SEGURIDAD_USUARIOS_NOMBRE(usuario As String) As String
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT NOMBRE FROM SEGURIDAD_USUARIOS " + _
                "WHERE USUARIO = @USUARIO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
                Dim _SqlDataReader As SqlClient.SqlDataReader = _SqlCommand.ExecuteReader
                If _SqlDataReader.Read Then
                    SELECT_SEGURIDAD_USUARIOS_NOMBRE = _SqlDataReader("nombre").ToString
                Else
                    SELECT_SEGURIDAD_USUARIOS_NOMBRE = ""
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Returns the stored string as saved. It returns "" when the user is missing or the column is
    ''' NULL, which looks the same as a stored empty string.
    ''' </summary>
    Public Shared Function SELECT_SEGURIDAD_USUARIOS_PASSWORD(usuario As String) As String
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT CONTRASENIA FROM SEGURIDAD_USUARIOS " + _
                "WHERE USUARIO = @USUARIO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
                Dim _SqlDataReader As SqlClient.SqlDataReader = _SqlCommand.ExecuteReader
                If _SqlDataReader.Read Then
                    SELECT_SEGURIDAD_USUARIOS_PASSWORD = _SqlDataReader("CONTRASENIA").ToString
                Else
                    SELECT_SEGURIDAD_USUARIOS_PASSWORD = ""
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' A missing user gives Nothing from ExecuteScalar, which converts to False. A NULL PROTEGIDO
    ''' returns DBNull, which raises on conversion to Boolean.
    ''' </summary>
    Public Shared Function SELECT_SEGURIDAD_USUARIOS_PROTEGIDO(usuario As String) As Boolean
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT PROTEGIDO FROM SEGURIDAD_USUARIOS " + _
                "WHERE USUARIO = @USUARIO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
                SELECT_SEGURIDAD_USUARIOS_PROTEGIDO = _SqlCommand.ExecuteScalar
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Replaces the stored string. Callers must pass it in the same encoded form that
    ''' INSERT_SEGURIDAD_USUARIOS received, or later comparisons with the stored value will not
    ''' match. An unknown user updates zero rows and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE_PASSWORD(trs As SqlClient.SqlTransaction, usuario As String, password As String)
        Using _SqlCommand As New SqlClient.SqlCommand("UPDATE SEGURIDAD_USUARIOS SET CONTRASENIA = @CONTRASENIA " + _
            "WHERE USUARIO = @USUARIO", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@CONTRASENIA", password)
            _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Sets the protected flag for one user. An unknown user updates zero rows and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE_SEGURIDAD_USUARIOS_PROTEGIDO(trs As SqlClient.SqlTransaction, usuario As String, protegido As Boolean)
        Using _SqlCommand As New SqlClient.SqlCommand("UPDATE SEGURIDAD_USUARIOS SET PROTEGIDO = @PROTEGIDO " + _
            "WHERE USUARIO = @USUARIO", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@PROTEGIDO", protegido)
            _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Seeds SUPERVISOR with the name SUPERVISOR and PROTEGIDO True. The stored password is
    ''' EncriptaDES applied to Fenix_Mensajes_Pantalla_GT.mensajeBox.SUPERVISOR, with KeyDES passed
    ''' as both key arguments, so a login check must encode its input with the same call to match.
    ''' </summary>
    Public Shared Sub INICIALIZA_SEGURIDAD_USUARIOS(trs As SqlClient.SqlTransaction)
        INSERT_SEGURIDAD_USUARIOS(trs, "SUPERVISOR", Fenix_Encripta_Lib.Module1.EncriptaDES(Fenix_Mensajes_Pantalla_GT.mensajeBox.SUPERVISOR, Fenix_Encripta_Lib.Module1.KeyDES, Fenix_Encripta_Lib.Module1.KeyDES), "SUPERVISOR", True)
    End Sub
End Class

''' <summary>
''' The composite key (USUARIO, GRUPO) lets a user belong to many groups but stores each pair only
''' once. The column sizes match USUARIO in SEGURIDAD_USUARIOS and GRUPO in SEGURIDAD_PERMISOS.
''' </summary>
Public Class oSEGURIDAD_USUARIOS_GRUPOS
    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
        Dim SQL_STRING As String = _
            "CREATE TABLE SEGURIDAD_USUARIOS_GRUPOS " + _
            "(USUARIO NVARCHAR(20), " + _
            "GRUPO NVARCHAR(50), " + _
            "CONSTRAINT SEGURIDAD_USUARIOS_GRUPOSPrimaryKey PRIMARY KEY (USUARIO, GRUPO))"

        Using _SqlCommand As New SqlClient.SqlCommand(SQL_STRING, trs.Connection, trs)
            _SqlCommand.ExecuteNonQuery()
        End Using

        ' Seeding happens in the same trs as the creation. INICIALIZA does not delete first, so
        ' calling it again on a table that already holds the link raises a key violation.
        Call INICIALIZA(trs)

    End Sub
    ''' <summary>
    ''' Sets the integer DERECHOS in SEGURIDAD_DERECHOS for one user and system. It does not touch
    ''' SEGURIDAD_USUARIOS_GRUPOS, and zero matching rows is not an error.
    ''' </summary>
    Public Shared Sub UPDATE_SEGURIDAD_DERECHOS(trs As SqlClient.SqlTransaction, usuario As String, sistema As String, derechos As Integer)
        Using _SqlCommand As New SqlClient.SqlCommand("UPDATE SEGURIDAD_DERECHOS SET DERECHOS = @DERECHOS " + _
            "WHERE USUARIO = @USUARIO AND SISTEMA = @SISTEMA", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@DERECHOS", derechos)
            _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
            _SqlCommand.Parameters.AddWithValue("@SISTEMA", sistema)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' A repeated user and group pair violates the key. No foreign keys are declared, so the user
    ''' or group does not have to exist in the other tables.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, usuario As String, grupo As String)
        Using _SqlCommand As New SqlClient.SqlCommand("INSERT INTO SEGURIDAD_USUARIOS_GRUPOS " + _
            "(USUARIO, GRUPO) VALUES (@USUARIO, @GRUPO)", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
            _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Removes one user and group link. Zero matching rows is not an error.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlClient.SqlTransaction, usuario As String, grupo As String)
        Using _SqlCommand As New SqlClient.SqlCommand("DELETE FROM SEGURIDAD_USUARIOS_GRUPOS " + _
            "WHERE USUARIO = @USUARIO AND GRUPO = @GRUPO", trs.Connection, trs)
            _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
            _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
            _SqlCommand.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Links the seeded SUPERVISOR account to SUPERVISORES. The permission table starts empty, so
    ''' this group has no flags until rows are inserted for it.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)
        Call INSERT(trs, "SUPERVISOR", "SUPERVISORES")
    End Sub
    ''' <summary>
    ''' The composite key keeps the count at 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE(usuario As String, grupo As String) As Boolean
        Dim contador As Integer
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT COUNT(*) FROM SEGURIDAD_USUARIOS_GRUPOS " + _
                "WHERE USUARIO = @USUARIO AND GRUPO = @GRUPO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                contador = _SqlCommand.ExecuteScalar
                If contador > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Runs the same query and returns the same result as EXISTE.
    ''' </summary>
    Public Shared Function EXISTE_USUARIO_GRUPO(usuario As String, grupo As String) As Boolean
        Dim contador As Integer
        Using _SQLConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            _SQLConnection.Open()
            Using _SqlCommand As New SqlClient.SqlCommand("SELECT COUNT(*) FROM SEGURIDAD_USUARIOS_GRUPOS " + _
                "WHERE USUARIO = @USUARIO AND GRUPO = @GRUPO", _SQLConnection)
                _SqlCommand.Parameters.AddWithValue("@USUARIO", usuario)
                _SqlCommand.Parameters.AddWithValue("@GRUPO", grupo)
                contador = _SqlCommand.ExecuteScalar
                If contador > 0 Then
                    EXISTE_USUARIO_GRUPO = True
                Else
                    EXISTE_USUARIO_GRUPO = False
                End If
            End Using
        End Using
    End Function
End Class
