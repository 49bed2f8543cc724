' Keeps a registry of table names, each with a version number, a version date and creation and
' modification timestamps. Every method runs on the caller's transaction. A caller can test EXISTE
' or read SELECT_VERSION, then INSERT a new name or UPDATE an existing one. DELETE removes a
' name's entry.
Imports System.Data.SqlClient

Public Class oGT_TABLAS

    Public Shared Sub CREATE(trs As SQLTransaction)
        ' TABLA is the primary key, so each name appears at most once. An INSERT of a name already
        ' present raises a SqlException.
        Dim sql As String = "CREATE TABLE GT_TABLAS (TABLA NVARCHAR(128), VERSION INT, F_VERSION DATETIME, F_ALTA DATETIME, F_MODI DATETIME, CONSTRAINT PK_GT_TABLAS PRIMARY KEY (TABLA))"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_VERSION(trs As SQLTransaction, tabla As String) As Integer
        Using cmd As New SqlCommand("SELECT VERSION FROM GT_TABLAS WHERE TABLA = @TABLA", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TABLA", tabla)
            ' For an unknown name ExecuteScalar returns Nothing, which converts to 0 for the
            ' Integer result.
            Return cmd.ExecuteScalar
        End Using
    End Function

    Public Shared Sub INSERT(trs As SQLTransaction, tabla As String, numero_version As Integer, fecha_version As Date)
        Using cmd As New SqlCommand("INSERT INTO GT_TABLAS (TABLA, VERSION, F_VERSION, F_ALTA) VALUES (@TABLA, @VERSION, @F_VERSION, @F_ALTA)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TABLA", tabla)
            cmd.Parameters.AddWithValue("@VERSION", numero_version)
            cmd.Parameters.AddWithValue("@F_VERSION", fecha_version)
            ' F_ALTA takes this machine's local clock. F_MODI stays NULL until UPDATE sets it.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub DELETE(trs As SQLTransaction, tabla As String)
        Using cmd As New SqlCommand("DELETE GT_TABLAS WHERE TABLA = @TABLA", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TABLA", tabla)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE(trs As SQLTransaction, tabla As String, numero_version As Integer, fecha_version As Date)
        Using cmd As New SqlCommand("UPDATE GT_TABLAS SET VERSION = @VERSION, F_VERSION = @F_VERSION, F_MODI = @F_MODI WHERE TABLA = @TABLA", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TABLA", tabla)
            cmd.Parameters.AddWithValue("@VERSION", numero_version)
            cmd.Parameters.AddWithValue("@F_VERSION", fecha_version)
            ' Only UPDATE stamps F_MODI, while F_ALTA keeps the time of the original insert.
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function EXISTE(trs As SQLTransaction, tabla As String) As Boolean
        Using cmd As New SqlCommand("SELECT COUNT(*) FROM GT_TABLAS WHERE TABLA = @TABLA", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TABLA", tabla)

            ' Because TABLA is the key, the count here is either 0 or 1.
            If CInt(cmd.ExecuteScalar) > 0 Then
                Return True
            Else
                Return False
            End If
        End Using
    End Function

End Class
