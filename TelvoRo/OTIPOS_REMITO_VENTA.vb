' Creates and seeds TIPOS_REMITO_VENTA, the list of sale delivery-note types, and looks up a
' type's description. CREATE and INICIALIZA run on the caller's transaction, and CREATE always
' finishes by seeding through INICIALIZA. SELECT_DESCRIPCION opens a separate connection of its
' own.
Imports System.Data.SqlClient

Public Class oTIPOS_REMITO_VENTA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim sql As String = "CREATE TABLE TIPOS_REMITO_VENTA (
                           TIPO TINYINT NOT NULL, 
                           DESCRIPCION NVARCHAR(30),
                           CONSTRAINT PK_TIPOS_REMITO_VENTA PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Call INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction,
                             ByVal tipo As Byte,
                             ByVal descripcion As String)

        ' The Byte tipo is concatenated into the statement as digits, so 2 gives VALUES (2,
        ' @DESCRIPCION). Only the description travels as a parameter.
        Dim sql As String = "INSERT INTO TIPOS_REMITO_VENTA (TIPO, DESCRIPCION) VALUES (" & tipo & ", @DESCRIPCION)"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Byte) As String

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_REMITO_VENTA WHERE TIPO = " & tipo, cnn)
                Dim lector As SqlClient.SqlDataReader = cmd.ExecuteReader
                lector.Read()
                ' TIPO is the key, so the first column of the single matching row is the
                ' description.
                SELECT_DESCRIPCION = lector(0).ToString
                lector.Close()
            End Using
        End Using

    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        ' Clearing the table first makes reseeding repeatable instead of failing on
        ' PK_TIPOS_REMITO_VENTA.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_REMITO_VENTA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Code 0 is a real row, so looking up type 0 returns PREGUNTAR rather than nothing.
        INSERT(trs, 0, "PREGUNTAR")
        INSERT(trs, 1, "REMITO X")
        INSERT(trs, 2, "REMITO R")

    End Sub

End Class
