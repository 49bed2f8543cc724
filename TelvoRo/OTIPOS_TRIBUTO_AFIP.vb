' Creates and seeds TIPOS_TRIBUTO_AFIP, the list of tax-tribute categories with codes 1-4 and 99,
' and reads a category's description by code. CREATE issues the DDL on the caller's transaction
' and then seeds through INICIALIZA in that same transaction. SELECT_DESCRIPCION opens a separate
' connection from CADENA_CONEXION_SQLSERVER.
Imports System.Data.SqlClient

Public Class oTIPOS_TRIBUTO_AFIP

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim sql As String = "CREATE TABLE TIPOS_TRIBUTO_AFIP (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), CONSTRAINT PK_TIPOS_TRIBUTO_AFIP PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Call INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT_TIPOS_TRIBUTO_AFIP(ByVal trs As SqlClient.SqlTransaction,
                                             ByVal tipo As Byte,
                                             ByVal descripcion As String)

        ' Both values go as parameters. A repeated tipo therefore fails on PK_TIPOS_TRIBUTO_AFIP
        ' with a SqlException inside the caller's transaction.
        Dim sql As String = "INSERT INTO TIPOS_TRIBUTO_AFIP (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Byte) As String

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_TRIBUTO_AFIP WHERE TIPO = " & tipo, cnn)
                Dim lector As SqlClient.SqlDataReader = cmd.ExecuteReader
                lector.Read()
                ' TIPO is the primary key, so the first column of the first row read is that
                ' code's single description.
                SELECT_DESCRIPCION = lector(0).ToString
                lector.Close()
            End Using
        End Using

    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        ' Emptying the table first lets INICIALIZA be rerun on an existing table and leave exactly
        ' the five rows below.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_TRIBUTO_AFIP", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT_TIPOS_TRIBUTO_AFIP(trs, 1, "Impuestos nacionales")
        INSERT_TIPOS_TRIBUTO_AFIP(trs, 2, "Impuestos provinciales")
        INSERT_TIPOS_TRIBUTO_AFIP(trs, 3, "Impuestos municipales")
        INSERT_TIPOS_TRIBUTO_AFIP(trs, 4, "Impuestos Internos")
        ' Code 99 is a catch-all placed after a gap, so codes 5-98 stay unused.
        INSERT_TIPOS_TRIBUTO_AFIP(trs, 99, "Otro")

    End Sub

End Class
