' Persists per-user grid settings: one row per grid name, user and property name, holding an
' integer width and the moment it was stored. Writes, deletes and existence checks run on the
' caller's transaction. SELECT_DATAGRIDVIEW reads through its own adapter connection and returns
' the matching rows as a DataTable. No update exists and the key is (NOMBRE, USUARIO, PROPIEDAD),
' so changing a stored setting means deleting it and inserting it again; INSERT fails on a
' duplicate key otherwise.
Imports System.Data
Imports System.Data.SqlClient

Public Class oGT_DATAGRIDVIEWS

  Public Shared Sub [CREATE](ByVal trs As SqlTransaction)

    Dim Comando As String

    ' All three key columns are NVARCHAR(50) and, being in the primary key, become NOT NULL.
    Comando = "CREATE TABLE GT_DATAGRIDVIEWS " & _
              "(NOMBRE NVARCHAR(50), " & _
              "USUARIO NVARCHAR(50), " & _
              "PROPIEDAD NVARCHAR(50), " & _
              "ANCHO INT, " & _
              "F_ALTA DATETIME, " & _
              "CONSTRAINT PK_GT_DATAGRIDVIEWS PRIMARY KEY (NOMBRE, USUARIO, PROPIEDAD))"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  Public Shared Sub INSERT(ByVal trs As SqlTransaction, _
                           ByVal nombre As String, ByVal usuario As String, _
                           ByVal propiedad As String, ByVal ancho As Integer)

    Dim Comando As String

    Comando = "INSERT INTO GT_DATAGRIDVIEWS (NOMBRE, USUARIO, PROPIEDAD, ANCHO, F_ALTA) VALUES " & _
              "(@NOMBRE, @USUARIO, @PROPIEDAD, @ANCHO, @F_ALTA)"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@NOMBRE", nombre)
      sqlComando.Parameters.AddWithValue("@USUARIO", usuario)
      sqlComando.Parameters.AddWithValue("@PROPIEDAD", propiedad)
      sqlComando.Parameters.AddWithValue("@ANCHO", ancho)
      ' F_ALTA takes the local clock time of the client machine, not the server's.
      sqlComando.Parameters.AddWithValue("@F_ALTA", Date.Now)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Filtering by name alone removes that grid's settings for every user.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal nombre As String)

    Dim Comando As String

    Comando = "DELETE GT_DATAGRIDVIEWS WHERE NOMBRE = @NOMBRE"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@NOMBRE", nombre)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Removes only one user's settings for the grid and leaves other users' rows in place.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal nombre As String, ByVal usuario As String)

    Dim Comando As String

    Comando = "DELETE GT_DATAGRIDVIEWS WHERE NOMBRE = @NOMBRE AND USUARIO = @USUARIO"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@NOMBRE", nombre)
      sqlComando.Parameters.AddWithValue("@USUARIO", usuario)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Checks on the caller's transaction, so rows the transaction has written or deleted but not yet
  ''' committed are taken into account.
  ''' </summary>
  Public Shared Function EXISTE(ByVal trs As SqlTransaction, ByVal nombre As String, ByVal usuario As String) As Boolean

    Dim Comando As String

    Comando = "SELECT COUNT(*) FROM GT_DATAGRIDVIEWS WHERE NOMBRE = @NOMBRE AND USUARIO = @USUARIO"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@NOMBRE", nombre)
      sqlComando.Parameters.AddWithValue("@USUARIO", usuario)
      If CInt(sqlComando.ExecuteScalar) > 0 Then
        EXISTE = True
      Else
        EXISTE = False
      End If
    End Using

  End Function

  ''' <summary>
  ''' Returns True if any user has settings stored under this grid name.
  ''' </summary>
  Public Shared Function EXISTE(ByVal trs As SqlTransaction, ByVal nombre As String) As Boolean

    Dim Comando As String

    Comando = "SELECT COUNT(*) FROM GT_DATAGRIDVIEWS WHERE NOMBRE = @NOMBRE"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@NOMBRE", nombre)
      If CInt(sqlComando.ExecuteScalar) > 0 Then
        EXISTE = True
      Else
        EXISTE = False
      End If
    End Using

  End Function

  ''' <summary>
  ''' The adapter opens and closes its own connection during Fill. When no row matches, the returned
  ''' table has the query's columns and no rows.
  ''' </summary>
  Public Shared Function SELECT_DATAGRIDVIEW(ByVal nombre As String, ByVal usuario As String) As DataTable

    Dim Consulta As String
    Dim dt As New DataTable

    Using sqlConexion As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

      sqlConexion.Open()

      Consulta = "SELECT * FROM GT_DATAGRIDVIEWS WHERE NOMBRE = @NOMBRE AND USUARIO = @USUARIO"

      Using da As New SqlDataAdapter(Consulta, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        da.SelectCommand.Parameters.AddWithValue("NOMBRE", nombre)
        da.SelectCommand.Parameters.AddWithValue("USUARIO", usuario)
        da.Fill(dt)
      End Using

    End Using

    SELECT_DATAGRIDVIEW = dt

  End Function

End Class
