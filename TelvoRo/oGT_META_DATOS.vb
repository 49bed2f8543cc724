' Creates and reads a one-row settings table holding a local number, a transmission counter and a
' password-required flag. CREATE must run first inside a caller's transaction, because it both
' builds the table and seeds its only row. Every read takes the first row, and the update has no
' filter, so the code depends on there being exactly that one row. Some reads open their own
' connection from mDB's connection string. The others run on the caller's transaction, so they see
' that transaction's uncommitted changes.
Imports System.Data.SqlClient

Public Class oGT_META_DATOS

    Public Shared Sub CREATE(trs As SQLTransaction, numero_local As Byte)
        Dim sql As String = "CREATE TABLE GT_META_DATOS (NUMERO_LOCAL TINYINT NOT NULL, CONTADOR_NUMERO_TRANSMISION INT, SEGURIDAD_PASSWORD_OBLIGATORIO BIT)"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Seeds the single row. The counter starts at 0 and the password flag starts off. The
        ' local number is the one the caller passes in.
        Using cmd As New SqlCommand("INSERT INTO GT_META_DATOS (NUMERO_LOCAL, CONTADOR_NUMERO_TRANSMISION, SEGURIDAD_PASSWORD_OBLIGATORIO) VALUES (@NUMERO_LOCAL, @CONTADOR_NUMERO_TRANSMISION, @SEGURIDAD_PASSWORD_OBLIGATORIO)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@CONTADOR_NUMERO_TRANSMISION", 0)
            cmd.Parameters.AddWithValue("@SEGURIDAD_PASSWORD_OBLIGATORIO", False)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_NUMERO_LOCAL() As Byte
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT NUMERO_LOCAL FROM GT_META_DATOS", cnn)
                ' ExecuteScalar returns the first column of the first row as Object. The Byte
                ' return type converts it implicitly, and an empty table yields Nothing, which
                ' becomes 0.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    Public Shared Function SELECT_NUMERO_LOCAL(trs As SQLTransaction) As Byte
        Using cmd As New SqlCommand("SELECT NUMERO_LOCAL FROM GT_META_DATOS", trs.Connection, trs)
            Return cmd.ExecuteScalar
        End Using
    End Function

    Public Shared Function SELECT_CONTADOR_NUMERO_TRANSMISION(Optional trs As SQLTransaction = Nothing) As Integer
        'TIENE TRANSSACCION  O NO
        If trs Is Nothing Then
            ' Without a transaction, a short-lived connection is opened and closed around the
            ' query. With one, the query joins the caller's transaction instead.
            Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()

                Using cmd As New SqlCommand("SELECT CONTADOR_NUMERO_TRANSMISION FROM GT_META_DATOS", cnn)
                    Return cmd.ExecuteScalar
                End Using
            End Using
        Else
            Using cmd As New SqlCommand("SELECT CONTADOR_NUMERO_TRANSMISION FROM GT_META_DATOS", trs.Connection, trs)
                Return cmd.ExecuteScalar
            End Using
        End If

    End Function

    Public Shared Sub UPDATE_CONTADOR_NUMERO_TRANSMISION(trs As SQLTransaction, contador_numero_transmision As Integer)
        ' There is no WHERE clause, so the new value replaces the counter in every row, which here
        ' is the single row seeded by CREATE.
        Using cmd As New SqlCommand("UPDATE GT_META_DATOS SET CONTADOR_NUMERO_TRANSMISION = @CONTADOR_NUMERO_TRANSMISION", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@CONTADOR_NUMERO_TRANSMISION", contador_numero_transmision)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_SEGURIDAD_PASSWORD_OBLIGATORIO() As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT SEGURIDAD_PASSWORD_OBLIGATORIO FROM GT_META_DATOS", cnn)
                ' Opens its own connection, so the read is never part of a caller's transaction.
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

End Class
