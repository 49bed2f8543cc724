' Stores salespeople per company registration in TABLA_VENDEDORES, keyed by (REGISTRO_CUIT,
' NUMERO), each with a login name in NOMBRE_USUARIO and an optional link to a sales profile.
' INSERT and UPDATE run on the caller's transaction but leave the commit to the caller; DELETE and
' the lookups open a short-lived connection each. Integer.MinValue marks "no profile" both ways:
' INSERT and UPDATE store it as NULL, and SELECT_REGISTRO_PERFIL_VENTAS returns it for NULL or a
' missing row.
Imports System.Data.SqlClient

Public Class oTABLA_VENDEDORES
   ''' <summary>
   ''' The LEFT JOIN keeps vendors without a profile, whose DESCRIPCION_PERFIL_VENTA is then NULL.
   ''' Matching REGISTRO_CUIT as well stops a profile of another registration with the same REGISTRO
   ''' from attaching. Vendors themselves are not filtered by registration.
   ''' </summary>
   Public Shared SQL As String = "SELECT TABLA_VENDEDORES.*, TABLA_PERFILES_VENTAS.DESCRIPCION AS DESCRIPCION_PERFIL_VENTA FROM TABLA_VENDEDORES LEFT JOIN TABLA_PERFILES_VENTAS ON TABLA_PERFILES_VENTAS.REGISTRO_CUIT = TABLA_VENDEDORES.REGISTRO_CUIT AND TABLA_PERFILES_VENTAS.REGISTRO = TABLA_VENDEDORES.REGISTRO_PERFIL_VENTAS"

   Public Shared Sub CREATE(ByVal trs As SqlTransaction)
      ' ACTIVO is a nullable BIT, and the key pair follows the same per-registration numbering as
      ' the carriers table.
      Dim SQL As String = "CREATE TABLE TABLA_VENDEDORES (REGISTRO_CUIT INT NOT NULL, NUMERO INTEGER NOT NULL, NOMBRE NVARCHAR(50), NOMBRE_USUARIO NVARCHAR(30), REGISTRO_PERFIL_VENTAS INT, ACTIVO BIT, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_VENDEDORES PRIMARY KEY (REGISTRO_CUIT, NUMERO))"
      Using CMD_SQL As New SqlCommand(SQL, trs.Connection, trs)
         CMD_SQL.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Nothing is committed here, so the row becomes permanent only when the caller commits trs. A
   ''' NUMERO already used in this registration throws on the primary key.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal nombre As String, ByVal nombre_usuario As String, ByVal registro_perfil_ventas As Integer, ByVal activo As Boolean)

      Using cmdSQL As New SqlCommand("INSERT INTO TABLA_VENDEDORES (REGISTRO_CUIT, NUMERO, NOMBRE, NOMBRE_USUARIO, REGISTRO_PERFIL_VENTAS, ACTIVO, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @NUMERO, @NOMBRE, @NOMBRE_USUARIO, @REGISTRO_PERFIL_VENTAS, @ACTIVO, @F_ALTA, @USUARIO)", trs.Connection, trs)

         cmdSQL.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmdSQL.Parameters.AddWithValue("@NUMERO", numero)
         cmdSQL.Parameters.AddWithValue("@NOMBRE", nombre)
         cmdSQL.Parameters.AddWithValue("@NOMBRE_USUARIO", nombre_usuario)
         ' Integer.MinValue (-2147483648) stores NULL; any other value, including 0, is stored as
         ' given.
         If registro_perfil_ventas <> Integer.MinValue Then
            cmdSQL.Parameters.AddWithValue("@REGISTRO_PERFIL_VENTAS", registro_perfil_ventas)
         Else
            cmdSQL.Parameters.AddWithValue("@REGISTRO_PERFIL_VENTAS", DBNull.Value)
         End If
         cmdSQL.Parameters.AddWithValue("@ACTIVO", activo)
         cmdSQL.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
         cmdSQL.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

         cmdSQL.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Replaces every editable field of the matching vendor while NUMERO and F_ALTA keep their
   ''' values. Zero matching rows raises no error, and the caller still owns the commit.
   ''' </summary>
   Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal nombre As String, ByVal nombre_usuario As String, ByVal registro_perfil_ventas As Integer, ByVal activo As Boolean)

      Using cmdSQL As New SqlCommand("UPDATE TABLA_VENDEDORES SET NOMBRE = @NOMBRE, NOMBRE_USUARIO = @NOMBRE_USUARIO, REGISTRO_PERFIL_VENTAS = @REGISTRO_PERFIL_VENTAS, ACTIVO = @ACTIVO, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, trs.Connection, trs)
         cmdSQL.Parameters.AddWithValue("@NOMBRE", nombre)
         cmdSQL.Parameters.AddWithValue("@NOMBRE_USUARIO", nombre_usuario)
         If registro_perfil_ventas <> Integer.MinValue Then
            cmdSQL.Parameters.AddWithValue("@REGISTRO_PERFIL_VENTAS", registro_perfil_ventas)
         Else
            cmdSQL.Parameters.AddWithValue("@REGISTRO_PERFIL_VENTAS", DBNull.Value)
         End If
         cmdSQL.Parameters.AddWithValue("@ACTIVO", activo)
         cmdSQL.Parameters.AddWithValue("@F_MODI", DateTime.Now)
         cmdSQL.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

         cmdSQL.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Runs outside any transaction, so it is not undone if a caller's transaction rolls back.
   ''' </summary>
   Public Shared Sub DELETE(ByVal numero As Integer)

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("DELETE FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            cmdSQL.ExecuteNonQuery()
         End Using

      End Using

   End Sub

   ''' <summary>
   ''' Because NUMERO is part of the primary key, the count is 0 or 1.
   ''' </summary>
   Public Shared Function EXISTE(ByVal numero As Integer) As Boolean

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT COUNT(*) FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            If CLng(cmdSQL.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using

      End Using

   End Function

   ''' <summary>
   ''' Matches the USUARIO column, which INSERT and UPDATE fill with mDB.USUARIO, the user who last
   ''' saved the row. NOMBRE_USUARIO, the vendor's own login, is checked by EXISTE_USUARIO instead.
   ''' </summary>
   Public Shared Function EXISTE(ByVal usuario As String) As Boolean

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT COUNT(*) FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND USUARIO = @USUARIO", cnSQL)
            cmdSQL.Parameters.AddWithValue("@USUARIO", If(usuario, ""))
            If CLng(cmdSQL.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using

      End Using

   End Function

   ''' <summary>
   ''' COUNT(NUMERO) equals the row count because NUMERO is NOT NULL; CInt narrows the scalar before
   ''' it widens to the Long return.
   ''' </summary>
   Public Shared Function SELECT_COUNT() As Long
      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT COUNT(NUMERO) FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnSQL)
            Return CInt(cmdSQL.ExecuteScalar)
         End Using

      End Using
   End Function

   ''' <summary>
   ''' Returns 0 on an empty registration, because MAX then yields a single NULL row.
   ''' </summary>
   Public Shared Function SELECT_ULTIMO_NUMERO() As Long

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnSQL.Open()

         Using cmdSQL As New SqlCommand("SELECT MAX(NUMERO) AS MAX_NUMERO FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cnSQL)
            Dim dtrSQL As SqlDataReader = cmdSQL.ExecuteReader
            If dtrSQL.Read Then
               If Not IsDBNull(dtrSQL.Item(0)) Then
                  Return dtrSQL.Item(0)
               Else
                  Return 0
               End If
            Else
               Return 0
            End If
         End Using
      End Using

   End Function

   Public Shared Function SELECT_NOMBRE(ByVal numero As Integer) As String

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT NOMBRE FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader()

            If drdSQL.Read Then
               ' The column is read by name, and SqlDataReader's name lookup falls back to a
               ' case-insensitive match, so "nombre" finds NOMBRE.
               Return drdSQL.Item("nombre").ToString
            Else
               Return ""
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' Maps a login name to the vendor number and returns Integer.MinValue when none matches, so 0
   ''' remains usable as a real number. If several vendors share a login, the first row read wins.
   ''' </summary>
   Public Shared Function SELECT_NUMERO(ByVal usuario As String) As Integer

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnSQL.Open()

         Using cmdSQL As New SqlCommand("SELECT NUMERO FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NOMBRE_USUARIO = @NOMBRE_USUARIO", cnSQL)
            cmdSQL.Parameters.AddWithValue("@NOMBRE_USUARIO", If(usuario, ""))
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader
            If drdSQL.Read Then
               Return drdSQL.Item(0)
            Else
               Return Integer.MinValue
            End If
         End Using
      End Using

   End Function

   ''' <summary>
   ''' True when any vendor of the current registration has this login name; a Nothing usuario is
   ''' compared as empty text.
   ''' </summary>
   Public Shared Function EXISTE_USUARIO(ByVal usuario As String) As Boolean
      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT COUNT(*) FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NOMBRE_USUARIO = @NOMBRE_USUARIO", cnSQL)
            cmdSQL.Parameters.AddWithValue("@NOMBRE_USUARIO", If(usuario, ""))
            If CInt(cmdSQL.ExecuteScalar) > 0 Then
               Return True
            Else
               Return False
            End If
         End Using

      End Using
   End Function

   ''' <summary>
   ''' Returns the stored profile link, or Integer.MinValue for a missing vendor or a NULL link,
   ''' which is the same marker INSERT and UPDATE turn into NULL, so the value round-trips.
   ''' </summary>
   Public Shared Function SELECT_REGISTRO_PERFIL_VENTAS(ByVal numero As Integer) As Integer

      Using cnSQL As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

         cnSQL.Open()
         Using cmdSQL As New SqlCommand("SELECT REGISTRO_PERFIL_VENTAS FROM TABLA_VENDEDORES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO = " & numero, cnSQL)
            Dim drdSQL As SqlDataReader = cmdSQL.ExecuteReader()

            ' AndAlso skips reading Item(0) when Read returned False, which would throw.
            ' DBNull.Value is a single shared instance, so the IsNot reference test detects NULL.
            If drdSQL.Read() AndAlso drdSQL.Item(0) IsNot DBNull.Value Then
               SELECT_REGISTRO_PERFIL_VENTAS = drdSQL.Item(0)
            Else
               SELECT_REGISTRO_PERFIL_VENTAS = Integer.MinValue
            End If
            ' The result is assigned to the function name rather than returned, so this Close
            ' still runs before the method exits.
            drdSQL.Close()
         End Using
      End Using

   End Function

End Class
