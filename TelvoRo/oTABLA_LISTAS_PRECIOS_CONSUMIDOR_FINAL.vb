' Keeps a set of integer codes, scoped to the registry in mDB.REGISTRO_CUIT. INSERT runs in the
' caller's transaction and records the current time and mDB.USUARIO. DELETE and EXISTE open their
' own connection, so they do not take part in any caller's transaction.
Imports System.Data.SqlClient

Public Class oTABLA_LISTAS_PRECIOS_CONSUMIDOR_FINAL


    Public Shared Sub CREATE(trs As SQLTransaction)
        ' The key is the pair (REGISTRO_CUIT, CODIGO). The same code may exist under different
        ' registries, but inserting it twice for one registry fails.
        Dim sql As String = "CREATE TABLE TABLA_LISTAS_PRECIOS_CONSUMIDOR_FINAL (REGISTRO_CUIT INT NOT NULL, CODIGO INT NOT NULL, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), CONSTRAINT PK_TABLA_LISTAS_PRECIOS_CONSUMIDOR_FINAL PRIMARY KEY (REGISTRO_CUIT, CODIGO))"

        Using cmd As New SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub INSERT(trs As SQLTransaction, codigo As Integer)
        Using cmd As New SqlCommand("INSERT INTO TABLA_LISTAS_PRECIOS_CONSUMIDOR_FINAL (REGISTRO_CUIT, CODIGO, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @CODIGO, @F_ALTA, @USUARIO)", trs.Connection, trs)
            ' The registry is taken from mDB rather than passed in, so every method in this class
            ' works only on the current registry.
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Sub DELETE(codigo As Integer)
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("DELETE FROM TABLA_LISTAS_PRECIOS_CONSUMIDOR_FINAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                ' Deleting a code that is absent affects no rows and raises no error.
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Shared Function EXISTE(codigo As Integer) As Boolean
        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()

            Using cmd As New SqlCommand("SELECT COUNT(*) FROM TABLA_LISTAS_PRECIOS_CONSUMIDOR_FINAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)

                ' Convert.ToInt32 turns the COUNT(*) result into an Integer. With the composite
                ' key the count is either 0 or 1.
                If Convert.ToInt32(cmd.ExecuteScalar()) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

End Class
