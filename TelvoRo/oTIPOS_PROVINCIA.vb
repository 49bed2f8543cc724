' Keeps TIPOS_PROVINCIA, which pairs each internal province code (901-924) with a name and a
' separate AFIP province code, and translates between the three. CREATE and INICIALIZA run on the
' caller's transaction, and CREATE always seeds through INICIALIZA. Every lookup opens its own
' connection from CADENA_CONEXION_SQLSERVER and passes its key as a parameter. SELECT_NOMBRE
' returns an empty string when nothing matches. The code lookups go through ExecuteScalar, and the
' two EXISTE overloads count matching rows by code or by name.
Imports System.Data.SqlClient

Public Class oTIPOS_PROVINCIA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        ' CODIGO and CODIGO_AFIP are SMALLINT, which matches the Short values INSERT takes and the
        ' lookups return.
        Dim sql As String = "CREATE TABLE TIPOS_PROVINCIA (CODIGO SMALLINT NOT NULL, NOMBRE NVARCHAR(20), CODIGO_AFIP SMALLINT, CONSTRAINT PK_TIPOS_PROVINCIA PRIMARY KEY (CODIGO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Call INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction,
                             ByVal codigo As Short,
                             ByVal nombre As String,
                             ByVal codigo_afip As Short)

        Dim sql As String = "INSERT INTO TIPOS_PROVINCIA (CODIGO, NOMBRE, CODIGO_AFIP) VALUES (@CODIGO, @NOMBRE, @CODIGO_AFIP)"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CODIGO_AFIP", codigo_afip)
            cmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_NOMBRE(ByVal codigo As Short) As String

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT NOMBRE FROM TIPOS_PROVINCIA WHERE CODIGO = @CODIGO", cnn)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                Dim lector As SqlClient.SqlDataReader = cmd.ExecuteReader
                If lector.Read Then
                    ' The lowercase name still resolves, because SqlDataReader falls back to a
                    ' case-insensitive column match. Returning inside Using still disposes the
                    ' command and the connection.
                    Return lector("nombre").ToString
                Else
                    Return ""
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_CODIGO_AFIP(ByVal codigo As Integer) As Short

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CODIGO_AFIP FROM TIPOS_PROVINCIA WHERE CODIGO = @CODIGO", cnn)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)

                ' With no matching province, ExecuteScalar gives Nothing and Convert.ToInt16 turns
                ' it into 0. Zero is also the AFIP code seeded for CAPITAL FEDERAL, so a 0 result
                ' alone does not prove a match. A NULL CODIGO_AFIP comes back as DBNull, which
                ' Convert.ToInt16 rejects with an exception.
                Return Convert.ToInt16(cmd.ExecuteScalar)

            End Using
        End Using

    End Function

    Public Shared Function EXISTE(ByVal codigo As Short) As Boolean

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIPOS_PROVINCIA WHERE CODIGO = @CODIGO", cnn)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                ' COUNT(*) comes back as an Integer, so CInt only unboxes it. CODIGO is the key,
                ' so the count is 0 or 1.
                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    Public Shared Function EXISTE(ByVal nombre As String) As Boolean

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TIPOS_PROVINCIA WHERE NOMBRE = @NOMBRE", cnn)
                cmd.Parameters.AddWithValue("@NOMBRE", nombre)
                ' NOMBRE has no unique constraint, so any positive count gives True. Case and
                ' accent matching follow the column's collation.
                If CInt(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using

    End Function

    Public Shared Function SELECT_CODIGO(ByVal codigo_afip As Integer) As Short

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CODIGO FROM TIPOS_PROVINCIA WHERE CODIGO_AFIP = @CODIGO_AFIP", cnn)
                cmd.Parameters.AddWithValue("@CODIGO_AFIP", codigo_afip)

                ' The schema does not make CODIGO_AFIP unique, so ExecuteScalar takes the first
                ' returned row. With the seeded data, 16 gives 906 (CHACO), and an unknown code
                ' gives 0.
                Return Convert.ToInt16(cmd.ExecuteScalar)

            End Using
        End Using

    End Function

    Public Shared Function SELECT_CODIGO(ByVal nombre As String) As Short

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CODIGO FROM TIPOS_PROVINCIA WHERE NOMBRE = @NOMBRE", cnn)
                cmd.Parameters.AddWithValue("@NOMBRE", nombre)

                ' For example, the name SANTA FE yields 921. A name with no row yields 0, through
                ' Convert.ToInt16 of Nothing.
                Return Convert.ToInt16(cmd.ExecuteScalar)

            End Using
        End Using

    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        ' Clearing first makes reseeding repeatable instead of colliding with PK_TIPOS_PROVINCIA.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_PROVINCIA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The AFIP codes do not follow the 901-924 order: CHACO is 906 here but 16 on the AFIP
        ' side. Translation has to go through the table, not through an offset.
        INSERT(trs, 901, "CAPITAL FEDERAL", 0)
        INSERT(trs, 902, "BUENOS AIRES", 1)
        INSERT(trs, 903, "CATAMARCA", 2)
        INSERT(trs, 904, "CÓRDOBA", 3)
        INSERT(trs, 905, "CORRIENTES", 4)
        INSERT(trs, 906, "CHACO", 16)
        INSERT(trs, 907, "CHUBUT", 17)
        INSERT(trs, 908, "ENTRE RIOS", 5)
        INSERT(trs, 909, "FORMOSA", 18)
        INSERT(trs, 910, "JUJUY", 6)
        INSERT(trs, 911, "LA PAMPA", 21)
        INSERT(trs, 912, "LA RIOJA", 8)
        INSERT(trs, 913, "MENDOZA", 7)
        INSERT(trs, 914, "MISIONES", 19)
        INSERT(trs, 915, "NEUQUEN", 20)
        INSERT(trs, 916, "RIO NEGRO", 22)
        INSERT(trs, 917, "SALTA", 9)
        INSERT(trs, 918, "SAN JUAN", 10)
        INSERT(trs, 919, "SAN LUIS", 11)
        INSERT(trs, 920, "SANTA CRUZ", 23)
        INSERT(trs, 921, "SANTA FE", 12)
        INSERT(trs, 922, "SANTIAGO DEL ESTERO", 13)
        INSERT(trs, 923, "TIERRA DEL FUEGO", 24)
        INSERT(trs, 924, "TUCUMAN", 14)

    End Sub

End Class
