' Manages the DM_TABLA_DISPOSITIVOS device table: it creates the table, writes rows, and reads
' single values back. Each row is keyed by the shared REGISTRO_CUIT plus a per-row NUMERO. Write
' methods run on the caller's SqlTransaction and its connection, so the caller decides whether to
' commit or roll back. EXISTE and the SELECT_ methods open their own connection and stay outside
' any transaction. REGISTRO_CUIT and USUARIO are never parameters; each statement reads them from
' the surrounding scope at call time.
Imports TelvoRo.mDB
Imports System.Data.SqlClient
Public Class oDM_TABLA_DISPOSITIVOS

    ''' <summary>
    ''' Lists every device row, with NOMBRE repeated as TEXTO_BUSCAR. There is no WHERE clause, so
    ''' rows for every REGISTRO_CUIT come back.
    ''' </summary>
    Public Shared SQL As String = "SELECT DM_TABLA_DISPOSITIVOS.*, 
                                  NOMBRE AS TEXTO_BUSCAR
                                  FROM DM_TABLA_DISPOSITIVOS"

    ''' <summary>
    ''' CREA UNA TABLA
    ''' 
    ''' </summary>
    ''' <param name="trs"></param>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' The composite key makes NUMERO unique only within one REGISTRO_CUIT. HASH and F_MODI
        ' stay NULL until the update methods fill them. Running this on an existing table throws a
        ' SqlException.
        Dim sql As String = "CREATE TABLE DM_TABLA_DISPOSITIVOS (
                           REGISTRO_CUIT INTEGER NOT NULL,
                           NUMERO INTEGER NOT NULL,
                           NOMBRE NVARCHAR(50), 
                           SERIAL NVARCHAR(9),
                           HASH NVARCHAR(6),
                           F_ALTA DATETIME, 
                           F_MODI DATETIME, 
                           USUARIO NVARCHAR(30), 
                           CONSTRAINT PK_DM_TABLA_DISPOSITIVOS PRIMARY KEY (REGISTRO_CUIT, NUMERO))"

        Using comando As New SqlCommand(sql, trs.Connection, trs)
            comando.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Adds a device with F_ALTA set to now and F_MODI left NULL. A NUMERO already used under the
    ''' same REGISTRO_CUIT breaks the primary key and throws. SERIAL is written only here and holds
    ''' at most 9 characters.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero As Short, ByVal nombre As String, ByVal serial As String)
        Using comando As New SqlCommand("INSERT INTO DM_TABLA_DISPOSITIVOS " & _
                                  "(REGISTRO_CUIT, NUMERO, NOMBRE, SERIAL, F_ALTA, USUARIO) " & _
                                  "VALUES (@REGISTRO_CUIT, @NUMERO, @NOMBRE, @SERIAL, @F_ALTA, @USUARIO)", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            ' AddWithValue types a Short as SMALLINT, so NUMERO is limited to -32768..32767 here
            ' even though the column is INTEGER.
            comando.Parameters.AddWithValue("@NUMERO", numero)
            comando.Parameters.AddWithValue("@NOMBRE", nombre)
            comando.Parameters.AddWithValue("@SERIAL", serial)
            comando.Parameters.AddWithValue("@F_ALTA", Date.Now)
            comando.Parameters.AddWithValue("@USUARIO", USUARIO)

            comando.ExecuteNonQuery()

        End Using
    End Sub

    ''' <summary>
    ''' Renames a device and stamps F_MODI and USUARIO, so USUARIO records the last writer rather
    ''' than the creator; SERIAL and HASH are left unchanged. A NUMERO with no matching row updates
    ''' nothing and raises no error, since the affected-row count is ignored.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal numero As Short, ByVal nombre As String)
        Using comando As New SqlCommand("UPDATE DM_TABLA_DISPOSITIVOS " & _
                                  "SET NOMBRE = @NOMBRE, F_MODI = @F_MODI, USUARIO = @USUARIO " & _
                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                  "AND NUMERO = @NUMERO", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@NUMERO", numero)
            comando.Parameters.AddWithValue("@NOMBRE", nombre)
            comando.Parameters.AddWithValue("@F_MODI", Date.Now)
            comando.Parameters.AddWithValue("@USUARIO", USUARIO)

            comando.ExecuteNonQuery()

        End Using
    End Sub

    ''' <summary>
    ''' Follows the same pattern as UPDATE but replaces only HASH, which holds at most 6 characters.
    ''' It also overwrites F_MODI and USUARIO.
    ''' </summary>
    Public Shared Sub UPDATE_HASH(ByVal trs As SqlTransaction, ByVal numero As Short, ByVal hash As String)
        Using comando As New SqlCommand("UPDATE DM_TABLA_DISPOSITIVOS " & _
                                  "SET HASH = @HASH, F_MODI = @F_MODI, USUARIO = @USUARIO " & _
                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                  "AND NUMERO = @NUMERO", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@NUMERO", numero)
            comando.Parameters.AddWithValue("@HASH", hash)
            comando.Parameters.AddWithValue("@F_MODI", Date.Now)
            comando.Parameters.AddWithValue("@USUARIO", USUARIO)

            comando.ExecuteNonQuery()

        End Using
    End Sub

    ''' <summary>
    ''' Runs inside the caller's transaction, so a rollback restores the row. A missing NUMERO
    ''' deletes nothing and raises no error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero As Short)
        Using comando As New SqlCommand("DELETE FROM DM_TABLA_DISPOSITIVOS " & _
                                       "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                       "AND NUMERO = @NUMERO", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@NUMERO", numero)

            comando.ExecuteNonQuery()


        End Using
    End Sub

    ''' <summary>
    ''' Because of the primary key the count can only be 0 or 1; for example, an existing NUMERO
    ''' gives 1 and returns True.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero As Short) As Boolean
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using comando As New SqlCommand("SELECT COUNT(*) FROM DM_TABLA_DISPOSITIVOS " & _
                                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                            "AND NUMERO = @NUMERO", cn)

                comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                comando.Parameters.AddWithValue("@NUMERO", numero)

                If CInt(comando.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_NOMBRE(ByVal numero As Short) As String

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using comando As New SqlCommand("SELECT NOMBRE FROM DM_TABLA_DISPOSITIVOS " & _
                                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                            "AND NUMERO = @NUMERO", cn)

                comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                comando.Parameters.AddWithValue("@NUMERO", numero)

                ' ExecuteScalar returns Nothing when no row matches, and ToString on it throws, so
                ' an unknown NUMERO needs an EXISTE check first. A NULL NOMBRE comes back as
                ' DBNull, which becomes an empty string.
                Return comando.ExecuteScalar.ToString

            End Using
        End Using

    End Function

    Public Shared Function SELECT_SERIAL(ByVal numero As Short) As String

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using comando As New SqlCommand("SELECT SERIAL FROM DM_TABLA_DISPOSITIVOS " & _
                                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                            "AND NUMERO = @NUMERO", cn)

                comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                comando.Parameters.AddWithValue("@NUMERO", numero)


                ' The same no-row and NULL behaviour as SELECT_NOMBRE applies to SERIAL.
                Return comando.ExecuteScalar.ToString

            End Using
        End Using

    End Function
    
End Class
