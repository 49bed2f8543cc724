''' <summary>
''' Stores and reads rows of two SQL Server tables, TABLA_BASCULAS and TABLA_CHACRAS, through shared
''' methods that hold no instance state. Both tables are keyed by the pair (REGISTRO_CUIT, NUMERO),
''' and every parameterised statement fills REGISTRO_CUIT from the value in scope, so callers pass
''' only the number. INSERT and UPDATE also stamp Date.Now and the USUARIO value. CREATE, INSERT and
''' UPDATE run on the caller's transaction and commit or roll back with it. The lookup, count,
''' existence and DELETE methods each open and dispose their own connection from
''' CADENA_CONEXION_SQLSERVER, outside any caller transaction.
''' </summary>
Public Class oTABLA_BASCULAS
  ''' <summary>
  ''' Unlike the methods below, this query has no REGISTRO_CUIT filter, so it returns rows for every
  ''' value of that column.
  ''' </summary>
  Public Const SQL As String = "SELECT * FROM TABLA_BASCULAS"

  ''' <summary>
  ''' The composite primary key lets the same NUMERO repeat under different REGISTRO_CUIT values but
  ''' not within one. SQL Server makes primary key columns NOT NULL even though REGISTRO_CUIT is
  ''' declared without it. Running this when the table already exists throws, and the exception
  ''' reaches the caller's transaction.
  ''' </summary>
  Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
    Dim sSQL As String
    sSQL = "CREATE TABLE TABLA_BASCULAS ( 
                           REGISTRO_CUIT INT,  
                           NUMERO INT NOT NULL,  
                           DESCRIPCION NVARCHAR(50),  
                           DIRECCION NVARCHAR(50),  
                           LOCALIDAD NVARCHAR(30),  
                           PROVINCIA NVARCHAR(30),  
                           F_ALTA DATETIME,  
                           F_MODI DATETIME,  
                           USUARIO NVARCHAR(30),  
                           CONSTRAINT PK_TABLA_BASCULAS PRIMARY KEY (REGISTRO_CUIT, NUMERO))"
    ' The command needs the transaction as well as its connection, because ADO.NET rejects a
    ' command on a connection with a pending local transaction unless that transaction is
    ' attached.
    Using Cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
      Cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' F_ALTA takes the application machine's local clock and F_MODI stays NULL until UPDATE runs.
  ''' The localiad argument goes into LOCALIDAD. Inserting a numero that already exists for the same
  ''' REGISTRO_CUIT breaks the primary key, and a SqlException is thrown.
  ''' </summary>
  Public Shared Sub INSERT(trs As SqlClient.SqlTransaction,
                           ByVal numero As Integer,
                           ByVal descripcion As String,
                           ByVal direccion As String,
                           ByVal localiad As String,
                           ByVal provincia As String)
    Dim strSQL As String = "INSERT INTO TABLA_BASCULAS (REGISTRO_CUIT, NUMERO, DESCRIPCION, DIRECCION, LOCALIDAD, PROVINCIA, F_ALTA, USUARIO) " +
                           "VALUES (@REGISTRO_CUIT, @NUMERO, @DESCRIPCION, @DIRECCION, @LOCALIDAD, @PROVINCIA, @F_ALTA, @USUARIO)"
    Using cmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO", numero)
      cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      cmd.Parameters.AddWithValue("@DIRECCION", direccion)
      cmd.Parameters.AddWithValue("@LOCALIDAD", localiad)
      cmd.Parameters.AddWithValue("@PROVINCIA", provincia)
      cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
      cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Overwrites the four text columns and sets F_MODI and USUARIO, leaving F_ALTA as first written.
  ''' If no row matches, zero rows change, and the discarded ExecuteNonQuery result means nothing
  ''' reports it.
  ''' </summary>
  Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction,
                           ByVal numero As Integer,
                           ByVal descripcion As String,
                           ByVal direccion As String,
                           ByVal localiad As String,
                           ByVal provincia As String)
      Dim strSQL As String = "UPDATE TABLA_BASCULAS " +
                             "SET DESCRIPCION = @DESCRIPCION, " +
                             "DIRECCION = @DIRECCION, " +
                             "LOCALIDAD = @LOCALIDAD, " +
                             "PROVINCIA = @PROVINCIA, " +
                             "F_MODI = @F_MODI, " +
                             "USUARIO = @USUARIO " +
                             "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO"
      Using cmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
        cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
        cmd.Parameters.AddWithValue("@DIRECCION", direccion)
        cmd.Parameters.AddWithValue("@LOCALIDAD", localiad)
        cmd.Parameters.AddWithValue("@PROVINCIA", provincia)
        cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
        cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        cmd.ExecuteNonQuery()
      End Using
  End Sub

  ''' <summary>
  ''' Reads the column on a fresh connection. No matching row gives "", and so does a NULL
  ''' DESCRIPCION, because DBNull.ToString returns an empty string. For example, asking for number 7
  ''' when only 3 exists returns "", not an exception.
  ''' </summary>
  Public Shared Function SELECT_DESCRIPCION(numero As Long) As String
    Dim cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
    Try
      cnn.Open()
      Dim strSQL As String
      strSQL = "SELECT DESCRIPCION FROM TABLA_BASCULAS " +
               "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO"
      Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader
        If rs.Read Then
          SELECT_DESCRIPCION = rs("DESCRIPCION").ToString
        Else
          SELECT_DESCRIPCION = ""
        End If
      End Using
    Finally
      ' Runs even when Open or the query throws, so the connection is released while the exception
      ' still propagates.
      If cnn IsNot Nothing Then cnn.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Same lookup pattern as SELECT_DESCRIPCION, applied to DIRECCION: a missing row or a NULL value
  ''' both yield "".
  ''' </summary>
  Public Shared Function SELECT_DIRECCION(numero As Long) As String
    Dim cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
    Try
      cnn.Open()
      Dim strSQL As String
      strSQL = "SELECT DIRECCION FROM TABLA_BASCULAS " +
               "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO"
      Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader
        If rs.Read Then
          SELECT_DIRECCION = rs("DIRECCION").ToString
        Else
          SELECT_DIRECCION = ""
        End If
      End Using
    Finally
      If cnn IsNot Nothing Then cnn.Dispose()
    End Try
  End Function
  ''' <summary>
  ''' Same lookup pattern applied to LOCALIDAD, with "" for a missing row or a NULL value.
  ''' </summary>
  Public Shared Function SELECT_LOCALIDAD(numero As Long) As String
    Dim cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
    Try
      cnn.Open()
      Dim strSQL As String
      strSQL = "SELECT LOCALIDAD FROM TABLA_BASCULAS " +
               "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO"
      Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader
        If rs.Read Then
          SELECT_LOCALIDAD = rs("LOCALIDAD").ToString
        Else
          SELECT_LOCALIDAD = ""
        End If
      End Using
    Finally
      If cnn IsNot Nothing Then cnn.Dispose()
    End Try
  End Function
  ''' <summary>
  ''' Same lookup pattern applied to PROVINCIA, with "" for a missing row or a NULL value.
  ''' </summary>
  Public Shared Function SELECT_PROVINCIA(numero As Long) As String
    Dim cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
    Try
      cnn.Open()
      Dim strSQL As String
      strSQL = "SELECT PROVINCIA FROM TABLA_BASCULAS " +
               "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO"
      Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader
        If rs.Read Then
          SELECT_PROVINCIA = rs("PROVINCIA").ToString
        Else
          SELECT_PROVINCIA = ""
        End If
      End Using
    Finally
      If cnn IsNot Nothing Then cnn.Dispose()
    End Try
  End Function
  ''' <summary>
  ''' Because (REGISTRO_CUIT, NUMERO) is the primary key, the count is either 0 or 1. The result is
  ''' True exactly when that row exists.
  ''' </summary>
  Public Shared Function EXISTE(ByVal numero As Int16) As Boolean
    Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
      cnn.Open()
      Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_BASCULAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        ' CInt widens the Int16 argument, so the parameter is sent as int, matching the NUMERO
        ' column.
        cmd.Parameters.AddWithValue("@NUMERO", CInt(numero))
        ' COUNT(*) comes back as an Integer boxed in Object; CLng unboxes it for the comparison.
        If CLng(cmd.ExecuteScalar) > 0 Then
          EXISTE = True
        Else
          EXISTE = False
        End If
      End Using
    End Using
  End Function
  ''' <summary>
  ''' Counts only the rows for the current REGISTRO_CUIT and returns 0 when there are none.
  ''' </summary>
  Public Shared Function SELECT_COUNT() As Integer
    Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
      cnn.Open()
      Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_BASCULAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        SELECT_COUNT = CInt(cmd.ExecuteScalar)
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Runs on its own connection, so it commits at once and cannot be rolled back with a caller's
  ''' transaction. Deleting a number that does not exist affects no rows and raises no error.
  ''' </summary>
  Public Shared Sub DELETE(ByVal numero As Integer)
    Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
      Dim strSQL As String
      cnn.Open()
      strSQL = "DELETE FROM TABLA_BASCULAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO"
      Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        cmd.ExecuteNonQuery()
      End Using
    End Using
  End Sub

End Class

''' <summary>
''' Same key scheme and connection rules as oTABLA_BASCULAS, with a single NOMBRE text column.
''' </summary>
Public Class oTABLA_CHACRAS
  ''' <summary>
  ''' STR pads the number to ten characters with leading spaces, and LTRIM removes them. NUMERO 12
  ''' with NOMBRE 'NORTE' gives TEXTO_BUSCAR '12 NORTE'. Under the default concatenation setting, a
  ''' NULL NOMBRE makes TEXTO_BUSCAR NULL. Like the other SQL constant, this query does not filter
  ''' by REGISTRO_CUIT.
  ''' </summary>
  Public Const SQL As String = "
      SELECT 
      TABLA_CHACRAS.*, 
      LTRIM(STR(TABLA_CHACRAS.NUMERO)) + ' ' + TABLA_CHACRAS.NOMBRE AS TEXTO_BUSCAR 
      FROM TABLA_CHACRAS
      "

  ''' <summary>
  ''' The composite key allows a repeated NUMERO only under different REGISTRO_CUIT values. The
  ''' statement joins the caller's transaction and fails if the table exists.
  ''' </summary>
  Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)
    Dim sSQL As String
    sSQL = "CREATE TABLE TABLA_CHACRAS (REGISTRO_CUIT INT, NUMERO INT NOT NULL, NOMBRE NVARCHAR(50), F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_CHACRAS PRIMARY KEY (REGISTRO_CUIT, NUMERO))"
    Using Cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
      Cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' F_ALTA gets the local Date.Now. A duplicate numero for the current REGISTRO_CUIT violates the
  ''' primary key and throws.
  ''' </summary>
  Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, ByVal numero As Integer, ByVal nombre As String)
    Using cmd As New SqlClient.SqlCommand("INSERT INTO TABLA_CHACRAS (REGISTRO_CUIT, NUMERO, NOMBRE, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @NUMERO, @NOMBRE, @F_ALTA, @USUARIO)", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@NUMERO", numero)
      cmd.Parameters.AddWithValue("@NOMBRE", nombre)
      cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
      cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
      cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' Replaces NOMBRE and sets F_MODI and USUARIO, leaving F_ALTA untouched. A missing row changes
  ''' nothing and goes unreported.
  ''' </summary>
  Public Shared Sub UPDATE(trs As SqlClient.SqlTransaction, ByVal numero As Integer, ByVal nombre As String)
      Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_CHACRAS SET NOMBRE = @NOMBRE, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)
        cmd.Parameters.AddWithValue("@NOMBRE", nombre)
        cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
        cmd.Parameters.AddWithValue("@USUARIO", USUARIO)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        cmd.ExecuteNonQuery()
      End Using
  End Sub


  ''' <summary>
  ''' Uses its own connection, so the delete is committed independently of any open transaction.
  ''' </summary>
  Public Shared Sub DELETE(ByVal numero As Integer)
    Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
      cnn.Open()
      Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_CHACRAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        cmd.ExecuteNonQuery()
      End Using
    End Using
  End Sub

  ''' <summary>
  ''' Reads column 0, which is NOMBRE, on a fresh connection. A NULL NOMBRE becomes "" through
  ''' DBNull.ToString.
  ''' </summary>
  Public Shared Function SELECT_NOMBRE(numero As Integer) As String
    Dim cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
    Try
      cnn.Open()
      Dim strSQL As String = "SELECT NOMBRE FROM TABLA_CHACRAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO"
      Using cmd As New SqlClient.SqlCommand(strSQL, cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        Dim rs As SqlClient.SqlDataReader = cmd.ExecuteReader
        rs.Read()
        SELECT_NOMBRE = rs(0).ToString
        rs.Close()
      End Using
    Finally
      If cnn IsNot Nothing Then cnn.Dispose()
    End Try
  End Function

  ''' <summary>
  ''' Returns True when the key (REGISTRO_CUIT, numero) has a row; the count can only be 0 or 1.
  ''' </summary>
  Public Shared Function EXISTE(numero As Integer) As Boolean
    Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
      cnn.Open()
      Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_CHACRAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@NUMERO", numero)
        If CLng(cmd.ExecuteScalar) > 0 Then
          EXISTE = True
        Else
          EXISTE = False
        End If
      End Using
    End Using
  End Function

End Class
