' Manages the DM_TABLA_RUTAS route table, keyed by the shared REGISTRO_CUIT plus NUMERO, with the
' same structure as the device table. CREATE, INSERT and UPDATE run on the caller's transaction.
' DELETE, EXISTE and SELECT_DESCRIPCION each open their own connection, so DELETE takes effect at
' once and is not undone by a caller's rollback.
Imports TelvoRo.mDB
Imports System.Data.SqlClient
Public Class oDM_TABLA_RUTAS

    ''' <summary>
    ''' Has no WHERE clause, so it returns routes for every REGISTRO_CUIT, with DESCRIPCION exposed
    ''' as TEXTO_BUSCAR.
    ''' </summary>
    Public Shared SQL As String = "SELECT DM_TABLA_RUTAS.*, 
                                  DESCRIPCION AS TEXTO_BUSCAR
                                  FROM DM_TABLA_RUTAS"

    ''' <summary>
    ''' CREA UNA TABLA
    ''' 
    ''' </summary>
    ''' <param name="trs"></param>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        ' NUMERO is unique only within one REGISTRO_CUIT. This throws if the table already exists.
        Dim sql As String = "CREATE TABLE DM_TABLA_RUTAS (
                           REGISTRO_CUIT INTEGER NOT NULL,
                           NUMERO INTEGER NOT NULL,
                           DESCRIPCION NVARCHAR(50), 
                           F_ALTA DATETIME, 
                           F_MODI DATETIME, 
                           USUARIO NVARCHAR(30), 
                           CONSTRAINT PK_DM_TABLA_RUTAS PRIMARY KEY (REGISTRO_CUIT, NUMERO))"

        Using comando As New SqlCommand(sql, trs.Connection, trs)
            comando.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Sets F_ALTA to now and leaves F_MODI NULL. A duplicate NUMERO for the same REGISTRO_CUIT
    ''' throws a primary key violation. Because numero is a Short, values outside -32768..32767
    ''' cannot be passed even though the column is INTEGER.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero As Short, ByVal descripcion As String)
        Using comando As New SqlCommand("INSERT INTO DM_TABLA_RUTAS " & _
                                  "(REGISTRO_CUIT, NUMERO, DESCRIPCION, F_ALTA, USUARIO) " & _
                                  "VALUES (@REGISTRO_CUIT, @NUMERO, @DESCRIPCION, @F_ALTA, @USUARIO)", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@NUMERO", numero)
            comando.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            comando.Parameters.AddWithValue("@F_ALTA", Date.Now)
            comando.Parameters.AddWithValue("@USUARIO", USUARIO)

            comando.ExecuteNonQuery()

        End Using
    End Sub

    ''' <summary>
    ''' Stamps F_MODI and overwrites USUARIO with the current user. A NUMERO with no row changes
    ''' nothing, and the affected-row count is not checked.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal numero As Short, ByVal descripcion As String)
            Using comando As New SqlCommand("UPDATE DM_TABLA_RUTAS " & _
                                      "SET DESCRIPCION = @DESCRIPCION, F_MODI = @F_MODI, USUARIO = @USUARIO " & _
                                      "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                      "AND NUMERO = @NUMERO", trs.Connection, trs)

                comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                comando.Parameters.AddWithValue("@NUMERO", numero)
                comando.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                comando.Parameters.AddWithValue("@F_MODI", Date.Now)
                comando.Parameters.AddWithValue("@USUARIO", USUARIO)

                comando.ExecuteNonQuery()

            End Using
    End Sub

    ''' <summary>
    ''' Unlike the other write methods, this takes no transaction. It runs on its own connection in
    ''' autocommit, so the delete is permanent as soon as it runs. A missing NUMERO deletes nothing.
    ''' </summary>
    Public Shared Sub DELETE(ByVal numero As Short)
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using comando As New SqlCommand("DELETE FROM DM_TABLA_RUTAS " & _
                      "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                      "AND NUMERO = @NUMERO", cn)

                comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                comando.Parameters.AddWithValue("@NUMERO", numero)

                comando.ExecuteNonQuery()

            End Using
        End Using
    End Sub


    ''' <summary>
    ''' The count is 0 or 1 because of the primary key. The check runs on a separate connection,
    ''' outside any transaction the caller holds.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero As Short) As Boolean
        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using comando As New SqlCommand("SELECT COUNT(*) FROM DM_TABLA_RUTAS " & _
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

    Public Shared Function SELECT_DESCRIPCION(ByVal numero As Short) As String

        Using cn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using comando As New SqlCommand("SELECT DESCRIPCION FROM DM_TABLA_RUTAS " & _
                                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                            "AND NUMERO = @NUMERO", cn)

                comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                comando.Parameters.AddWithValue("@NUMERO", numero)


                ' If no row matches, ExecuteScalar returns Nothing and ToString throws, so callers
                ' should confirm with EXISTE first. A NULL DESCRIPCION returns as DBNull and
                ' becomes an empty string.
                Return comando.ExecuteScalar.ToString

            End Using
        End Using

    End Function
End Class
