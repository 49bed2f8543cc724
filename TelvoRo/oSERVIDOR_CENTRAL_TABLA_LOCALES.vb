' Reads and updates the central server's TABLA_LOCALES rows, one per local identified by NUMERO,
' holding each local's SQL Server connection settings and sync dates. Most methods open their own
' connection through oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL, so each statement stands on its
' own. UPDATE_FECHA_TRANSMITIO_MOVIMIENTOS instead runs on the caller's transaction, which must
' therefore belong to a connection to the central database holding this table. Reading that date
' back returns Date.MinValue both for an unknown local and for a null date, so the two cases look
' the same to a caller.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class oSERVIDOR_CENTRAL_TABLA_LOCALES

  ''' <summary>
  ''' Yields the unfiltered select of every column of every local. Unlike the other members it is an
  ''' instance property, so reading it needs an object of this class.
  ''' </summary>
  Public ReadOnly Property SQL() As String
    Get
      SQL = "" & vbCrLf & _
            "         SELECT " & vbCrLf & _
            "         TABLA_LOCALES.* " & vbCrLf & _
            "         FROM TABLA_LOCALES"
    End Get
  End Property

  ''' <summary>
  ''' A local number is a Byte, so only values 0 to 255 can be asked about. The result is True when
  ''' a row with that number exists.
  ''' </summary>
  Public Shared Function EXISTE(ByVal numero_local As Byte) As Boolean

    Dim Comando As String

    Using sqlConexion As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

      sqlConexion.Open()

      Comando = "SELECT COUNT(*) FROM TABLA_LOCALES WHERE NUMERO = @NUMERO"

      Using sqlComando As New SqlCommand(Comando, sqlConexion)

        sqlComando.Parameters.AddWithValue("@NUMERO", numero_local)

        If CInt(sqlComando.ExecuteScalar) > 0 Then
          EXISTE = True
        Else
          EXISTE = False
        End If

      End Using

    End Using

  End Function

  ''' <summary>
  ''' Overwrites all five connection fields of the local at once and stamps F_MODI with the client's
  ''' current time. An unknown number matches no row and changes nothing, without raising an error.
  ''' </summary>
  Public Shared Sub UPDATE(ByVal numero_local As Byte, ByVal servidor_sqlserver As String, _
                           ByVal instancia_slqserver As String, ByVal nombre_base_datos_sqlserver As String, _
                           ByVal login_name_sqlserver As String, ByVal password_sqlserver As String)

    Dim Comando As String

    Using sqlConexion As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

      sqlConexion.Open()

      Comando = "" & vbCrLf & _
                "            UPDATE TABLA_LOCALES " & vbCrLf & _
                "            SET " & vbCrLf & _
                "            SERVIDOR_SQLSERVER = @SERVIDOR_SQLSERVER,  " & vbCrLf & _
                "            INSTANCIA_SQLSERVER = @INSTANCIA_SQLSERVER," & vbCrLf & _
                "            NOMBRE_BASE_DATOS_SQLSERVER = @NOMBRE_BASE_DATOS_SQLSERVER, " & vbCrLf & _
                "            LOGIN_NAME_SQLSERVER = @LOGIN_NAME_SQLSERVER, " & vbCrLf & _
                "            PASSWORD_SQLSERVER = @PASSWORD_SQLSERVER, " & vbCrLf & _
                "            F_MODI = @F_MODI " & vbCrLf & _
                "            WHERE NUMERO = @NUMERO"

      Using sqlComando As New SqlCommand(Comando, sqlConexion)

        sqlComando.Parameters.AddWithValue("@NUMERO", numero_local)
        sqlComando.Parameters.AddWithValue("@SERVIDOR_SQLSERVER", servidor_sqlserver)
        sqlComando.Parameters.AddWithValue("@INSTANCIA_SQLSERVER", instancia_slqserver)
        sqlComando.Parameters.AddWithValue("@NOMBRE_BASE_DATOS_SQLSERVER", nombre_base_datos_sqlserver)
        sqlComando.Parameters.AddWithValue("@LOGIN_NAME_SQLSERVER", login_name_sqlserver)
        sqlComando.Parameters.AddWithValue("@PASSWORD_SQLSERVER", password_sqlserver)
        sqlComando.Parameters.AddWithValue("@F_MODI", Date.Now)
        sqlComando.ExecuteNonQuery()

      End Using

    End Using

  End Sub

  ''' <summary>
  ''' Sets only the table-update date; unlike UPDATE, it leaves F_MODI untouched.
  ''' </summary>
  Public Shared Sub UPDATE_FECHA_ACTUALIZACION_TABLAS(ByVal numero_local As Byte, ByVal fecha_actualizacion_tablas As Date)

    Dim Comando As String

    Using sqlConexion As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

      sqlConexion.Open()

      Comando = "" & vbCrLf & _
                "            UPDATE TABLA_LOCALES " & vbCrLf & _
                "            SET " & vbCrLf & _
                "            FECHA_ACTUALIZACION_TABLAS = @FECHA_ACTUALIZACION_TABLAS " & vbCrLf & _
                "            WHERE NUMERO = @NUMERO"

      Using sqlComando As New SqlCommand(Comando, sqlConexion)

        sqlComando.Parameters.AddWithValue("@NUMERO", numero_local)
        sqlComando.Parameters.AddWithValue("@FECHA_ACTUALIZACION_TABLAS", fecha_actualizacion_tablas)
        sqlComando.ExecuteNonQuery()

      End Using

    End Using

  End Sub

  ''' <summary>
  ''' Runs on the caller's transaction, so the new date is committed or rolled back with the
  ''' caller's other work.
  ''' </summary>
  Public Shared Sub UPDATE_FECHA_TRANSMITIO_MOVIMIENTOS(ByVal trs As SqlTransaction, ByVal numero_local As Byte, ByVal fecha_transmitio_movimientos As Date)

    Dim Comando As String

    Comando = "" & vbCrLf & _
              "         UPDATE TABLA_LOCALES " & vbCrLf & _
              "         SET " & vbCrLf & _
              "         FECHA_TRANSMITIO_MOVIMIENTOS = @FECHA_TRANSMITIO_MOVIMIENTOS " & vbCrLf & _
              "         WHERE NUMERO = @NUMERO"

    Using sqlComando As New SqlCommand(Comando, trs.Connection, trs)
      sqlComando.Parameters.AddWithValue("@NUMERO", numero_local)
      sqlComando.Parameters.AddWithValue("@FECHA_TRANSMITIO_MOVIMIENTOS", fecha_transmitio_movimientos)
      sqlComando.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Date.MinValue stands in for "no date". For example, a local whose date column is null and a
  ''' number with no row both return Date.MinValue, while a stored date is returned converted to
  ''' Date.
  ''' </summary>
  Public Shared Function SELECT_FECHA_TRANSMITIO_MOVIMIENTOS(ByVal numero As Byte) As Date

    Dim Comando As String

    Using sqlConexion As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)

      sqlConexion.Open()

      Comando = "SELECT FECHA_TRANSMITIO_MOVIMIENTOS FROM TABLA_LOCALES WHERE NUMERO = @NUMERO"

      Using sqlComando As New SqlCommand(Comando, sqlConexion)

        Dim dr As SqlDataReader

        sqlComando.Parameters.AddWithValue("@NUMERO", numero)
        dr = sqlComando.ExecuteReader
        If dr.Read Then
          If Not dr.Item(0) Is DBNull.Value Then
            SELECT_FECHA_TRANSMITIO_MOVIMIENTOS = Convert.ToDateTime(dr.Item(0))
          Else
            SELECT_FECHA_TRANSMITIO_MOVIMIENTOS = Date.MinValue
          End If
        Else
          SELECT_FECHA_TRANSMITIO_MOVIMIENTOS = Date.MinValue
        End If

      End Using

    End Using

  End Function

End Class
