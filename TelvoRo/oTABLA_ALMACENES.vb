' Keeps the TABLA_ALMACENES table: creates it, seeds one row per CUIT record, and inserts,
' updates, deletes and reads rows. Rows are keyed by the pair REGISTRO_CUIT and NUMERO. Apart from
' the seeding step, every method takes REGISTRO_CUIT from mDB.REGISTRO_CUIT, so callers pass only
' the warehouse number. The write methods run on the caller's SqlTransaction and need one with an
' open connection, so they commit or roll back together with the caller's work. The two lookups
' open a connection of their own and run outside any caller's transaction.
Imports System.Data.SqlClient

Public Class oTABLA_ALMACENES

    ''' <summary>
    ''' Unfiltered query over every column and row; unlike the other members, it does not restrict
    ''' to the current REGISTRO_CUIT.
    ''' </summary>
    Public Shared ReadOnly Property SQL() As String
        Get
            Return "SELECT * FROM TABLA_ALMACENES"
        End Get
    End Property

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)
        Dim sql As String

        ' The clustered primary key on (REGISTRO_CUIT, NUMERO) makes a number unique only within
        ' one REGISTRO_CUIT, so two CUIT records can each have warehouse 1, while a second insert
        ' of the same pair fails.
        sql = "CREATE TABLE TABLA_ALMACENES (REGISTRO_CUIT INT NOT NULL, NUMERO SMALLINT NOT NULL, DESCRIPCION NVARCHAR(50), F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_ALMACENES PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO))"

        Using Cmd As New SqlCommand(sql, trs.Connection, trs)
            Cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Seeds the table after CREATE: it reads every REGISTRO from TABLA_CUITS inside trs and gives
    ''' each one warehouse number 1, described "ALMACEN UNICO", with F_ALTA and USUARIO left NULL.
    ''' An empty TABLA_CUITS inserts nothing, and a second run fails on the primary key.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)
        Dim dt_cuits As New DataTable

        Using da As New SqlDataAdapter("SELECT REGISTRO FROM TABLA_CUITS", trs.Connection)
            ' The adapter's command must be enlisted in trs, because SqlClient rejects a command
            ' on a connection that has a pending transaction when the command has none set.
            da.SelectCommand.Transaction = trs
            da.Fill(dt_cuits)
        End Using

        For Each dr As DataRow In dt_cuits.Rows
            Using Cmd As New SqlCommand("INSERT INTO TABLA_ALMACENES (REGISTRO_CUIT, NUMERO, DESCRIPCION) VALUES (@REGISTRO_CUIT, @NUMERO, @DESCRIPCION)", trs.Connection, trs)

                Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", CInt(dr("REGISTRO")))
                Cmd.Parameters.AddWithValue("@NUMERO", 1)
                Cmd.Parameters.AddWithValue("@DESCRIPCION", "ALMACEN UNICO")
                Cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Deletes the warehouse and then every TABLA_ITEMS_VENTA_ALMACENES row pointing at it under
    ''' the same REGISTRO_CUIT, both inside trs so neither delete persists without the other. A
    ''' number that does not exist deletes nothing and raises no error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal numero As Short)

        Using Cmd As New SqlCommand("DELETE FROM TABLA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)

            Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            Cmd.Parameters.AddWithValue("@NUMERO", numero)
            Cmd.ExecuteNonQuery()
        End Using

        Using Cmd As New SqlCommand("DELETE FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_ALMACEN = @NUMERO_ALMACEN", trs.Connection, trs)
            Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            Cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero)
            Cmd.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal numero As Short, ByVal descripcion As String)

        Using Cmd As New SqlCommand("INSERT INTO TABLA_ALMACENES (REGISTRO_CUIT, NUMERO, DESCRIPCION, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @NUMERO, @DESCRIPCION, @F_ALTA, @USUARIO)", trs.Connection, trs)

            Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            Cmd.Parameters.AddWithValue("@NUMERO", numero)
            Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' F_ALTA comes from the client machine's clock, not the server's.
            Cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            Cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal numero As Integer, ByVal descripcion As String)

        ' Stamps F_MODI and overwrites USUARIO, so USUARIO ends up holding the last user to write
        ' the row.
        Using Cmd As New SqlCommand("UPDATE TABLA_ALMACENES SET DESCRIPCION = @DESCRIPCION, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)

            Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            Cmd.Parameters.AddWithValue("@NUMERO", numero)
            Cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            Cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            Cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            Cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Because the primary key covers both filtered columns, the count is 0 or 1, and the result is
    ''' True exactly when that warehouse exists for the current REGISTRO_CUIT.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero As Short) As Boolean

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using Cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
                Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Cmd.Parameters.AddWithValue("@NUMERO", numero)
                Dim i As Long = CLng(Cmd.ExecuteScalar)
                Return i > 0
            End Using
        End Using
    End Function

    Public Shared Function SELECT_DESCRIPCION(ByVal numero As Short) As String

        Using cn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()

            Using Cmd As New SqlCommand("SELECT DESCRIPCION FROM TABLA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cn)
                Cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Cmd.Parameters.AddWithValue("@NUMERO", numero)
                ' ExecuteScalar gives Nothing when no row matches, so a missing warehouse returns
                ' Nothing rather than an empty string.
                Dim d As String = CStr(Cmd.ExecuteScalar)
                Return d
            End Using
        End Using
    End Function

End Class
