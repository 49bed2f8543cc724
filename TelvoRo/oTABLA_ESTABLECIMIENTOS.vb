' Manages a table of establishments keyed by a short NUMERO. CREATE builds the table in the
' caller's transaction and seeds establishment 1. INSERT and UPDATE write within a transaction and
' stamp the date and mDB.USUARIO. DELETE and the readers each open their own connection. SQL gives
' callers the text of a query over all rows.
Imports System.Data.SqlClient

Public Class oTABLA_ESTABLECIMIENTOS
    Public Shared ReadOnly Property SQL() As String
        Get
            Return "SELECT * FROM TABLA_ESTABLECIMIENTOS"
        End Get
    End Property
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sql As String = "CREATE TABLE TABLA_ESTABLECIMIENTOS " & _
                            "(NUMERO SMALLINT NOT NULL, " & _
                            "DESCRIPCION NVARCHAR(50), " & _
                            "F_ALTA DATETIME, " & _
                            "F_MODI DATETIME, " & _
                            "USUARIO NVARCHAR(30), " & _
                            "CONSTRAINT PK_TABLA_ESTABLECIMIENTOS PRIMARY KEY (NUMERO))"
        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' Seeds number 1 so the new table starts with one row. Calling CREATE again fails because
        ' the table already exists.
        INSERT(trs, 1, "LOCAL UNICO")
    End Sub
    ''' <summary>
    ''' Sets F_ALTA to the local time of the call and leaves F_MODI NULL. A numero already present
    ''' violates the primary key, and the resulting SqlException leaves trs for the caller to roll
    ''' back.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero As Short, ByVal descripcion As String)
        Using cmd As New SqlCommand("INSERT INTO TABLA_ESTABLECIMIENTOS (NUMERO, DESCRIPCION, F_ALTA, USUARIO) " & _
                                    "VALUES (@NUMERO, @DESCRIPCION, @F_ALTA, @USUARIO)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Keeps F_ALTA, stamps F_MODI and overwrites USUARIO with the current user. numero is a Short,
    ''' so it enters the SQL text as digits only; for example, 3 gives WHERE NUMERO = 3. An absent
    ''' number updates no row and raises no error.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal numero As Short, ByVal descripcion As String)
            Using cmd As New SqlCommand("UPDATE TABLA_ESTABLECIMIENTOS " & _
                                        "SET DESCRIPCION = @DESCRIPCION, " & _
                                        "F_MODI = @F_MODI, " & _
                                        "USUARIO = @USUARIO " & _
                                        "WHERE NUMERO = " & numero, trs.Connection, trs)
                cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
                cmd.Parameters.AddWithValue("@F_MODI", DateTime.Now)
                cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
                cmd.ExecuteNonQuery()
            End Using
    End Sub
    ''' <summary>
    ''' Runs on its own connection and commits by itself, outside any caller transaction. Deleting
    ''' an absent number does nothing.
    ''' </summary>
    Public Shared Sub DELETE(ByVal numero As Short)
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("DELETE FROM TABLA_ESTABLECIMIENTOS " & _
                                        "WHERE NUMERO = " & numero, cn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Because NUMERO is the primary key, the count can only be 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero As Short) As Boolean
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_ESTABLECIMIENTOS WHERE NUMERO = " & numero, cn)
                If Convert.ToInt32(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    Public Shared Function SELECT_COUNT() As Integer
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_ESTABLECIMIENTOS", cn)
                Return CType(cmd.ExecuteScalar, Integer)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns "" both when no row has that number and when its DESCRIPCION is NULL, since
    ''' DBNull.ToString gives an empty string.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(ByVal numero As Short) As String
        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TABLA_ESTABLECIMIENTOS WHERE NUMERO = " & numero, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    Return dr.Item("descripcion").ToString
                Else
                    Return ""
                End If
            End Using
        End Using
    End Function

End Class
