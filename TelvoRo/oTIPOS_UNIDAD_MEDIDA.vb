' Creates and seeds TIPOS_UNIDAD_MEDIDA, a table of units of measure keyed by a SMALLINT code, and
' answers whether a code exists and what its description is. CREATE and INICIALIZA share the
' caller's transaction, and CREATE always finishes by seeding through INICIALIZA. EXISTE and
' SELECT_DESCRIPCION each open their own connection. The seeded codes run 0-37 and then continue
' sparsely up to 99. Whether a code is present has to be checked through EXISTE or the
' empty-string result of SELECT_DESCRIPCION, not assumed from a range.
Imports System.Data.SqlClient

Public Class oTIPOS_UNIDAD_MEDIDA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        ' TIPO is SMALLINT here rather than TINYINT, which is why INSERT and SELECT_DESCRIPCION
        ' take a Short.
        Dim sql As String = "CREATE TABLE TIPOS_UNIDAD_MEDIDA (TIPO SMALLINT NOT NULL, DESCRIPCION NVARCHAR(30), CONSTRAINT PK_TIPOS_UNIDAD_MEDIDA PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Call INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction,
                             ByVal tipo As Short,
                             ByVal descripcion As String)

        Dim sql As String = "INSERT INTO TIPOS_UNIDAD_MEDIDA (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function EXISTE(ByVal tipo As Integer) As Boolean

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            ' The Integer tipo is written into the SQL text as digits, so a value no row holds
            ' simply counts 0.
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIPOS_UNIDAD_MEDIDA WHERE TIPO = " & tipo, cnn)
                ' Convert.ToInt32 unboxes the COUNT(*) result. TIPO is the key, so the count is 0
                ' or 1.
                If Convert.ToInt32(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Short) As String

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_UNIDAD_MEDIDA WHERE TIPO = " & tipo, cnn)
                Dim lector As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' A missing code yields an empty string. For example, 40 falls in the unseeded gap
                ' between 37 and 41 and returns "".
                If lector.Read Then
                    SELECT_DESCRIPCION = lector(0).ToString
                Else
                    SELECT_DESCRIPCION = ""
                End If

                lector.Close()
            End Using
        End Using

    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        ' Deleting first lets the seed be reapplied without PK_TIPOS_UNIDAD_MEDIDA clashes.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_UNIDAD_MEDIDA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Code 0 is a real row, so EXISTE(0) is True and its description is SIN DESCRIPCION.
        INSERT(trs, 0, "SIN DESCRIPCION")
        INSERT(trs, 1, "KILOGRAMO")
        INSERT(trs, 2, "METROS")
        INSERT(trs, 3, "METRO CUADRADO")
        INSERT(trs, 4, "METRO CUBICO")
        INSERT(trs, 5, "LITROS")
        INSERT(trs, 6, "1000 KILOWATT HORA")
        INSERT(trs, 7, "UNIDAD")
        INSERT(trs, 8, "PAR")
        INSERT(trs, 9, "DOCENA")
        INSERT(trs, 10, "QUILATE")
        INSERT(trs, 11, "MILLAR")
        INSERT(trs, 12, "MEGA U. INTER. ACT. ANTIB")
        INSERT(trs, 13, "UNIDAD INT. ACT. INMUNG")
        INSERT(trs, 14, "GRAMO")
        INSERT(trs, 15, "MILIMETRO")
        INSERT(trs, 16, "MILIMETRO CUBICO")
        INSERT(trs, 17, "KILOMETRO")
        INSERT(trs, 18, "HECTOLITRO")
        INSERT(trs, 19, "MEGA UNIDAD INT. ACT. INMUNG")
        INSERT(trs, 20, "CENTIMETRO")
        INSERT(trs, 21, "KILOGRAMO ACTIVO")
        INSERT(trs, 22, "GRAMO ACTIVO")
        INSERT(trs, 23, "GRAMO BASE")
        INSERT(trs, 24, "UIACTHOR")
        INSERT(trs, 25, "JGO.PQT. MAZO NAIPES")
        INSERT(trs, 26, "MUIACTHOR")
        INSERT(trs, 27, "CENTIMETRO CUBICO")
        INSERT(trs, 28, "UIACTANT")
        INSERT(trs, 29, "TONELADA")
        INSERT(trs, 30, "DECAMETRO CUBICO")
        INSERT(trs, 31, "HECTOMETRO CUBICO")
        INSERT(trs, 32, "KILOMETRO CUBICO")
        INSERT(trs, 33, "MICROGRAMO")
        INSERT(trs, 34, "NANOGRAMO")
        INSERT(trs, 35, "PICOGRAMO")
        INSERT(trs, 36, "MUIACTANT")
        INSERT(trs, 37, "UIACTIG")
        ' The codes jump here from 37 to 41. Later gaps follow at 55 to 61 and 63 to 97, and those
        ' gaps stay unseeded.
        INSERT(trs, 41, "MILIGRAMO")
        INSERT(trs, 47, "MILILITRO")
        INSERT(trs, 48, "CURIE")
        INSERT(trs, 49, "MILICURIE")
        INSERT(trs, 50, "MICROCURIE")
        INSERT(trs, 51, "U.INTER. ACT. HORMONAL")
        INSERT(trs, 52, "MEGA U. INTER. ACT. HOR.")
        INSERT(trs, 53, "KILOGRAMO BASE")
        INSERT(trs, 54, "GRUESA")
        INSERT(trs, 55, "MUIACTIG")
        INSERT(trs, 61, "KILOGRAMO BRUTO")
        INSERT(trs, 62, "PACK")
        INSERT(trs, 63, "HORMA")
        ' Codes 97-99 are not physical units. They cover advances, other units and discounts.
        INSERT(trs, 97, "SEÑAS/ANTICIPOS")
        INSERT(trs, 98, "OTRAS UNIDADES")
        INSERT(trs, 99, "BONIFICACION")

    End Sub

End Class
