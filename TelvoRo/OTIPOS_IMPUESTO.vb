' Builds and seeds the TIPOS_IMPUESTO lookup table, which maps each tax type code to a description
' and to a TiposTributoAfipENUM category, and reads single columns back from it. CREATE works on a
' caller-supplied transaction and then calls INICIALIZA, which empties the table and inserts six
' fixed rows through INSERT. Table creation and seeding therefore commit or roll back together.
' The two SELECT functions instead open their own connection from CADENA_CONEXION_SQLSERVER and
' read the first column of the row matching TIPO.
Imports System.Data.SqlClient

Public Class oTIPOS_IMPUESTO

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim sql As String = "CREATE TABLE TIPOS_IMPUESTO (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(60), TIPO_TRIBUTO_AFIP TINYINT, CONSTRAINT PK_TIPOS_IMPUESTO PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Seeding shares the CREATE TABLE transaction, so a failed insert lets the caller roll
        ' back the new table as well.
        Call INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction,
                             ByVal tipo As Byte,
                             ByVal descripcion As String,
                             ByVal tipo_tributo_afip As TiposTributoAfipENUM)

        Dim sql As String = "INSERT INTO TIPOS_IMPUESTO (TIPO, DESCRIPCION, TIPO_TRIBUTO_AFIP) VALUES (@TIPO, @DESCRIPCION, @TIPO_TRIBUTO_AFIP)"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' The enum value lands in the TINYINT column, and SELECT_TIPO_TRIBUTO_AFIP reads it
            ' back from there and casts it to the enum.
            cmd.Parameters.AddWithValue("@TIPO_TRIBUTO_AFIP", tipo_tributo_afip)
            cmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Byte) As String

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            ' The Byte is written into the SQL text as digits, so 99 becomes WHERE TIPO = 99. TIPO
            ' is the primary key, so at most one row matches.
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_IMPUESTO WHERE TIPO = " & tipo, cnn)
                Dim lector As SqlClient.SqlDataReader = cmd.ExecuteReader
                lector.Read()
                SELECT_DESCRIPCION = lector(0).ToString
                lector.Close()
            End Using
        End Using

    End Function

    Public Shared Function SELECT_TIPO_TRIBUTO_AFIP(ByVal tipo As TiposImpuestosENUM) As TiposTributoAfipENUM

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT TIPO_TRIBUTO_AFIP FROM TIPOS_IMPUESTO WHERE TIPO = " & tipo, cnn)
                Dim lector As SqlClient.SqlDataReader = cmd.ExecuteReader
                lector.Read()
                ' TINYINT arrives boxed as a Byte, so it is unboxed to Byte first and then cast.
                ' For example, TIPO 2 yields Percepcion_IIBB, as seeded below.
                SELECT_TIPO_TRIBUTO_AFIP = CType(CType(lector(0), Byte), TiposTributoAfipENUM)
                lector.Close()
            End Using
        End Using

    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        ' Deleting first lets INICIALIZA run again on an existing table and leave exactly the
        ' seeded rows, without PK_TIPOS_IMPUESTO clashes.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_IMPUESTO", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, 1, "PERCEPCION IVA", TiposTributoAfipENUM.Percepcion_IVA)
        INSERT(trs, 2, "PERCEPCION IIBB", TiposTributoAfipENUM.Percepcion_IIBB)
        INSERT(trs, 3, "PERCEPCION MUNICIPAL", TiposTributoAfipENUM.PercepcionPercepcion_MUNI)
        INSERT(trs, 4, "IMPUESTOS INTERNOS", TiposTributoAfipENUM.ImpuestosInternos)
        INSERT(trs, 5, "TASA FORESTAL", TiposTributoAfipENUM.ImpuestosProvinciales)
        INSERT(trs, 99, "OTROS", TiposTributoAfipENUM.Otros)

    End Sub

End Class
