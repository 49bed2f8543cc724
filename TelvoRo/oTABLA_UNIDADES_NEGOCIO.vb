' Manages numbered units, each with a description, keyed per registry in TABLA_UNIDADES_NEGOCIO.
' CREATE builds the table, and INICIALIZA then seeds unit 1 for every REGISTRO found in
' TABLA_CUITS, all within the caller's transaction. Later DELETE, INSERT and UPDATE calls also use
' the caller's transaction and are scoped to mDB.REGISTRO_CUIT. EXISTE and SELECT_DESCRIPCION open
' their own connections.
Imports System.Data.SqlClient

Public Class oTABLA_UNIDADES_NEGOCIO

    Public Shared ReadOnly Property SQL As String
        Get
            ' Unlike the other methods, this query is not filtered by mDB.REGISTRO_CUIT, so it
            ' returns units of every registry.
            Return "SELECT * FROM TABLA_UNIDADES_NEGOCIO"
        End Get
    End Property


    Public Shared Sub CREATE(trs As SQLTransaction)
        ' NUMERO is TINYINT, matching the Byte parameters, so unit numbers range from 0 to 255
        ' within each registry.
        Dim sql As String = "CREATE TABLE TABLA_UNIDADES_NEGOCIO (REGISTRO_CUIT INT NOT NULL, NUMERO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), CONSTRAINT PK_TABLA_UNIDADES_NEGOCIO PRIMARY KEY CLUSTERED (REGISTRO_CUIT, NUMERO))"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub INICIALIZA(trs As SQLTransaction)
        Dim dtCuits As New DataTable

        Using da As New SqlDataAdapter("SELECT REGISTRO FROM TABLA_CUITS", trs.Connection)
            ' SqlClient throws if a command on a connection with a pending local transaction lacks
            ' that transaction. Setting it also lets the read see rows written earlier in the same
            ' transaction.
            da.SelectCommand.Transaction = trs
            da.Fill(dtCuits)
        End Using

        'INSERTA UNA UNIDAD DE NEGOCIO (UNICA) PARA CADA CUIT
        For Each dr As DataRow In dtCuits.Rows
            Using cmd As New SqlCommand("INSERT INTO TABLA_UNIDADES_NEGOCIO (REGISTRO_CUIT, NUMERO, DESCRIPCION) VALUES (@REGISTRO_CUIT, @NUMERO, @DESCRIPCION)", trs.Connection, trs)
                ' For example, registries 5, 7 and 9 produce rows (5,1), (7,1) and (9,1). Running
                ' this a second time, or after a unit 1 already exists, violates the primary key.
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", CInt(dr("REGISTRO")))
                cmd.Parameters.AddWithValue("@NUMERO", 1)
                cmd.Parameters.AddWithValue("@DESCRIPCION", "UNIDAD DE NEGOCIO UNICA")
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub

    Public Shared Sub DELETE(trs As SQLTransaction, numero As Byte)
        Using cmd As New SqlCommand("DELETE FROM TABLA_UNIDADES_NEGOCIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            ' Only the unit with this number under the current registry is removed. Units of other
            ' registries are untouched.
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub INSERT(trs As SQLTransaction, numero As Byte, descripcion As String)
        Using cmd As New SqlCommand("INSERT INTO TABLA_UNIDADES_NEGOCIO (REGISTRO_CUIT, NUMERO, DESCRIPCION) VALUES (@REGISTRO_CUIT, @NUMERO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub UPDATE(trs As SQLTransaction, numero As Byte, descripcion As String)
        Using cmd As New SqlCommand("UPDATE TABLA_UNIDADES_NEGOCIO SET DESCRIPCION = @DESCRIPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO", numero)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function EXISTE(numero As Byte) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_UNIDADES_NEGOCIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)

                ' COUNT(*) comes back as an Integer and widens to Long. The composite key keeps it
                ' at 0 or 1.
                Dim cantidad As Long = cmd.ExecuteScalar
                Return cantidad > 0
            End Using
        End Using
    End Function

    Public Shared Function SELECT_DESCRIPCION(numero As Byte) As String
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT DESCRIPCION FROM TABLA_UNIDADES_NEGOCIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO = @NUMERO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO", numero)

                ' When no unit matches, ExecuteScalar gives Nothing, so a missing unit returns
                ' Nothing.
                Dim existe As String = cmd.ExecuteScalar
                Return existe
            End Using
        End Using
    End Function

End Class
