Imports System.Data.SqlClient

Public Class oSQLServerManagement

  ''' <summary>
  ''' Connects to master because the target database does not exist yet. Names are bracketed with ]
  ''' doubled, and file paths are quoted with ' doubled.
  ''' </summary>
  Public Shared Sub CREATE_DATABASE(ByVal NombreServidor As String, _
                                    ByVal NombreInstancia As String, _
                                    ByVal NombreBaseDatos As String, _
                                    ByVal PathDataBase As String, _
                                    ByVal login_name As String, _
                                    ByVal password As String)

    Dim ln_cadena_conexion_sql_server As String
    Dim ln_create_database As String

    '// Cadena de conexión a SqlServer
    ln_cadena_conexion_sql_server = "Server=" & NombreServidor & IIf(NombreInstancia <> "", "\" & NombreInstancia, "") & ";Initial Catalog = master; User ID =" & login_name & "; Password =" & password

    ' With PathDataBase "D:\Data" and NombreBaseDatos "Empresa", the files are D:\Data\Empresa.mdf
    ' and D:\Data\Empresa_log.ldf. The paths are as seen by the SQL Server machine.
    ln_create_database = "CREATE DATABASE [" & Replace(NombreBaseDatos, "]", "]]") & "] " & _
                         "ON PRIMARY (NAME = [" & Replace(NombreBaseDatos, "]", "]]") & "], " & _
                         "FILENAME = '" & Replace(PathDataBase, "'", "''") & "\" & Replace(NombreBaseDatos, "'", "''") & ".mdf', " & _
                         "SIZE = 3072KB, MAXSIZE = UNLIMITED, FILEGROWTH = 1024KB) " & _
                         "LOG ON (NAME = [" & Replace(NombreBaseDatos, "]", "]]") & "_log], " & _
                         "FILENAME = '" & Replace(PathDataBase, "'", "''") & "\" & Replace(NombreBaseDatos, "'", "''") & "_log.ldf', " & _
                         "SIZE = 1024KB, MAXSIZE = 2048GB, FILEGROWTH = 10%)"

    Using cnx = New SqlConnection(ln_cadena_conexion_sql_server)

      '// Abro conexión con SQLServer
      cnx.Open()

      '// Crear la base de datos con tamaño inicial de 3 MB
      Using cmd = New SqlCommand(ln_create_database, cnx)
        cmd.ExecuteNonQuery()
      End Using

      '// Compatibility Level
      Using cmd = New SqlCommand("ALTER DATABASE [" & Replace(NombreBaseDatos, "]", "]]") & "] SET COMPATIBILITY_LEVEL = 100", cnx)
        ' Must follow CREATE DATABASE on the same connection, since ALTER DATABASE needs the
        ' database to exist.
        cmd.ExecuteNonQuery()
      End Using

    End Using

  End Sub

  ''' <summary>
  ''' In Visual Basic, existe_database is the function's own implicit return variable, which Return
  ''' reads at the end.
  ''' </summary>
  Public Shared Function EXISTE_DATABASE(ByVal NombreServidor As String, _
                                         ByVal NombreInstancia As String, _
                                         ByVal NobreBaseDatos As String, _
                                         ByVal login_name_sqlserver As String, _
                                         ByVal password_sqlserver As String) As Boolean

    Dim ln_cadena_conexion_sql_server As String
    Dim ln_select As String

    '// define la consulta a Sql Server
    ln_select = "SELECT COUNT(*) FROM DBO.SYSDATABASES WHERE NAME = @NAME"

    '// Cadena de conexión a SqlServer
    ln_cadena_conexion_sql_server = "Server=" & NombreServidor & IIf(NombreInstancia <> "", "\" & NombreInstancia, "") & ";Initial Catalog = master; User ID =" & login_name_sqlserver & "; Password =" & password_sqlserver

    Using cnx = New SqlConnection(ln_cadena_conexion_sql_server)

      Using cmd = New SqlCommand(ln_select, cnx)

        ' AddWithValue with Nothing leaves the parameter without a value, so a missing name is
        ' sent as an empty string and simply matches no database.
        cmd.Parameters.AddWithValue("@NAME", If(NobreBaseDatos, String.Empty))

        ' Open sits inside the Try and the Catch rethrows, so an unreachable server raises an
        ' exception. False only means the name was not found.
        Try

          'Abro la conexión con SqlServer
          cnx.Open()

          'La consulta devuelve mas de 0 registros?
          If CInt(cmd.ExecuteScalar) > 0 Then
            'Ya existe una base de datos, con nombre tal
            existe_database = True
          Else
            existe_database = False
          End If

        Catch ex As Exception
          existe_database = False
          Throw ex
        Finally
          If cnx.State = ConnectionState.Open Then
            cnx.Close()
          End If
        End Try

      End Using

    End Using

    Return existe_database

  End Function

  ''' <summary>
  ''' BACKUP TO DISK writes on the server machine, so carpeta must be a folder the SQL Server
  ''' service can reach. The file is &lt;name&gt;_&lt;yyyyMMdd&gt;.BAK, and NOINIT appends a further
  ''' backup set when the same day's file already exists. STATS = 10 reports progress every 10
  ''' percent.
  ''' </summary>
  Public Shared Sub BACKUP_DATABASE(ByVal carpeta As String)

    Dim ln_sql_command As String

    Using cnx = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnx.Open()

      'define sql command.
      ln_sql_command = "BACKUP DATABASE " & NOMBRE_BASE_DATOS & " TO DISK = '" & Replace(carpeta, "'", "''") & "\" & NOMBRE_BASE_DATOS & "_" & Format(Date.Today, "yyyyMMdd") & ".BAK' WITH NOFORMAT, NOINIT,  NAME = 'Backup " & NOMBRE_BASE_DATOS & "', SKIP, NOREWIND, NOUNLOAD, STATS = 10"

      Using cmd = New SqlCommand(ln_sql_command, cnx)
        cmd.ExecuteNonQuery()
      End Using

    End Using

  End Sub

  Public Shared Sub CAMBIAR_PASSWORD_LOGIN(ByVal nombre_servidor As String, _
                                           ByVal nombre_instancia As String, _
                                           ByVal login_name As String, _
                                           ByVal password As String)

    Dim cadena_conexion As String
    Dim ln_alter_login As String

    ' The server knows the login's old password, not the new one, so the change is made through
    ' the station's own login.
    cadena_conexion = "Server=" & nombre_servidor & "\" & nombre_instancia & ";Initial Catalog = master; User ID =" & LOGIN_NAME_SQLSERVER & "; Password =" & PASSWORD_SQLSERVER

    ln_alter_login = "USE MASTER; ALTER LOGIN [" & Replace(login_name, "]", "]]") & "] WITH PASSWORD = N'" & Replace(password, "'", "''") & "'"

    Using cnx = New SqlConnection(cadena_conexion)
      cnx.Open()
      Using cmd = New SqlCommand(ln_alter_login, cnx)
        cmd.ExecuteNonQuery()
      End Using
    End Using

  End Sub

  ''' <summary>
  ''' OBJECT_ID yields NULL for an unknown name, which ExecuteScalar returns as DBNull.Value. The
  ''' lookup runs in the transaction, so it sees objects created earlier in it.
  ''' </summary>
  Public Shared Function OBJECT_ID(ByVal trs As SqlTransaction, ByVal object_name As String) As Object

    Dim ln_SELECT As String
    Dim lo_object_id As Object

    ln_SELECT = "SELECT OBJECT_ID(@OBJECT_NAME)"

    Using cmd = New SqlCommand(ln_SELECT, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@OBJECT_NAME", If(object_name, String.Empty))
      lo_object_id = cmd.ExecuteScalar()
    End Using

    Return lo_object_id

  End Function

  ''' <summary>
  ''' The index name must belong to that table. The same name on another table does not count, and
  ''' an unknown table gives False.
  ''' </summary>
  Public Shared Function INDICES_EXISTE(ByVal trs As SqlTransaction, ByVal tabla As String, ByVal indice As String) As Boolean

    Dim cuenta As Integer
    Dim ln_sql_select As String

    ln_sql_select = "SELECT COUNT(*) FROM SYS.INDEXES WHERE NAME = @INDICE AND OBJECT_ID = OBJECT_ID(@TABLA)"

    Using cmd = New SqlCommand(ln_sql_select, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@INDICE", If(indice, String.Empty))
      cmd.Parameters.AddWithValue("@TABLA", If(tabla, String.Empty))
      cuenta = CInt(cmd.ExecuteScalar())
    End Using

    Return (cuenta > 0)

  End Function

  ''' <summary>
  ''' Matches TABLE_NAME in any schema, and views are included as well as tables.
  ''' </summary>
  Public Shared Function COLUMNA_EXISTE(ByVal trs As SqlTransaction, ByVal tabla As String, ByVal nombre_columna As String) As Boolean

    Dim cuenta_columnas As Integer
    Dim ln_sql_select As String

    ln_sql_select = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @TABLA AND COLUMN_NAME = @COLUMNA"

    Using cmd = New SqlCommand(ln_sql_select, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@TABLA", If(tabla, String.Empty))
      cmd.Parameters.AddWithValue("@COLUMNA", If(nombre_columna, String.Empty))
      cuenta_columnas = CInt(cmd.ExecuteScalar)
    End Using

    Return (cuenta_columnas > 0)

  End Function

  ''' <summary>
  ''' Detects the table through its columns, so any table or view with that name in any schema
  ''' counts.
  ''' </summary>
  Public Shared Function EXISTE_TABLA(ByVal trs As SqlTransaction, ByVal tabla As String) As Boolean

    Dim cuenta_columnas As Integer
    Dim ln_sql_select As String

    ln_sql_select = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @TABLA"

    Using cmd = New SqlCommand(ln_sql_select, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@TABLA", If(tabla, String.Empty))
      cuenta_columnas = CInt(cmd.ExecuteScalar)
    End Using

    Return (cuenta_columnas > 0)

  End Function

  ''' <summary>
  ''' Only base tables in schema dbo are rebuilt. FILLFACTOR = 80 leaves 20% free space on each leaf
  ''' page. STATISTICS_NORECOMPUTE = ON turns off automatic statistics updates for the rebuilt
  ''' indexes.
  ''' </summary>
  Public Shared Sub ALTER_INDEX_ALL_REBUILD()

    'All computers are "slow" when compared to the ones that are now available.
    'To preserve the state of your computers over time, they have to be periodically tuned-up.

    'The IT equivalent to a cars oil change is database index maintenance. 
    'Indexes are very small files (compared to the data) that contain key values along with pointers to the actual data. 
    'SQL Databases will use indexes to find the data more efficiently when queries are invoked. 
    'They can become fragmented and less precise as the size (and activity) of tables grows, because of INSERT, DELETE and UPDATE statements.
    'Index maintenance, like oil changes, are generally easy to perform and inexpensive compared to the very real cost of application downtime.

    'SQL Server uses individual tables to store the actual data in a database. 
    Dim ln_sql_command As String
    'Declare + Set the SQL command to alter each table to force a complete rebuild of every index in the table.
    'The FILLFACTOR setting specifies how full an index should be when a fresh set of index pages are built. 
    'We like a setting of 80 for maximum performance with acceptable space usage.
    'The SORT_IN_TEMPDB and STATISTICS_NORECOMPUTE settings are suggested by Microsoft to achieve maximum performance.

    '// rebuildear todos los indices del modelo de datos
    ln_sql_command = _
      "
      DECLARE @TableName varchar(255)
      DECLARE TableCursor CURSOR FOR
      SELECT table_name FROM information_schema.tables
      WHERE table_type = 'BASE TABLE' and table_schema='dbo'
      OPEN TableCursor
      FETCH NEXT FROM TableCursor INTO @TableName
      WHILE @@FETCH_STATUS = 0
      BEGIN
      EXEC ('ALTER INDEX ALL ON [' + @TableName +'] REBUILD WITH (FILLFACTOR = 80, SORT_IN_TEMPDB = ON,
      STATISTICS_NORECOMPUTE = ON)')
      FETCH NEXT FROM TableCursor INTO @TableName
      END
      CLOSE TableCursor
      DEALLOCATE TableCursor
      "

    Using cnx As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnx.Open()
      Using cmd = New SqlCommand(ln_sql_command, cnx)
        ' 1200 seconds is 20 minutes for the whole cursor loop, in place of the 30-second default.
        cmd.CommandTimeout = 1200
        cmd.ExecuteNonQuery()
      End Using
    End Using

  End Sub

  ''' <summary>
  ''' Same dbo base-table loop as the rebuild. REORGANIZE keeps each index's existing fill factor
  ''' and does not update statistics.
  ''' </summary>
  Public Shared Sub ALTER_INDEX_ALL_REORGANIZE()

    'Reorganizing the indexes for a table defragments (reorders and compacts) the leaf level of clustered index and 
    'nonclustered indexes on tables and views and reclaims disk space by compaction. 
    'Reorganizing the data for a table reclaims disk space and defragments by compacting rows in a heap as much as allowed by the fill factor. 
    'Reorganizing should be enough to address index fragmentation in most cases. 
    'The index keys are reordered to match the table key order. Reorganizing DOES NOT hold table locks.

    Dim ln_sql_command As String

    '// reorganizar los indices del modelo de datos
    ln_sql_command = _
      "
      DECLARE @TableName varchar(255)
      DECLARE TableCursor CURSOR FOR
      SELECT table_name FROM information_schema.tables
      WHERE table_type = 'BASE TABLE' and table_schema= 'dbo'
      OPEN TableCursor
      FETCH NEXT FROM TableCursor INTO @TableName
      WHILE @@FETCH_STATUS = 0
      BEGIN
      EXEC ('ALTER INDEX ALL ON [' + @TableName + '] REORGANIZE')
      FETCH NEXT FROM TableCursor INTO @TableName
      END
      CLOSE TableCursor
      DEALLOCATE TableCursor
      "

    Using cnx As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnx.Open()
      Using cmd = New SqlCommand(ln_sql_command, cnx)
        cmd.CommandTimeout = 1200
        cmd.ExecuteNonQuery()
      End Using
    End Using

  End Sub

  ''' <summary>
  ''' ALTER DATABASE takes no parameter for the level, so n is inserted as its digits. n = 100 gives
  ''' "SET COMPATIBILITY_LEVEL = 100", and a value the server does not support makes it throw.
  ''' </summary>
  Public Shared Sub COMPATIBILITY_LEVEL(ByVal NombreBaseDatos As String, ByVal n As Integer)

    '// Compatibility Level
    Using cnx = New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnx.Open()
      Using cmd = New SqlCommand("ALTER DATABASE [" & Replace(NombreBaseDatos, "]", "]]") & "] SET COMPATIBILITY_LEVEL = " & n.ToString.Trim, cnx)
        cmd.Parameters.AddWithValue("@P_NUMERO", n)
        cmd.ExecuteNonQuery()
      End Using
    End Using

  End Sub

End Class
