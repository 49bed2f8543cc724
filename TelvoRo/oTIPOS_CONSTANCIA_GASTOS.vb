' Keeps the lookup table of expense-voucher types. CREATE builds the table and then seeds it
' through INICIALIZA. INSERT adds rows. All three run on the caller's transaction, so their work
' commits or rolls back together. The two SELECT functions instead open their own connection and
' return one column for a given type, so they do not take part in any open transaction.
Imports System.Data.SqlClient

Public Class oTIPOS_CONSTANCIA_GASTOS

    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        Dim cmd As String

        ' TIPO is a TINYINT primary key, so each type may appear once and must fit 0 to 255.
        ' DESCRIPCION and COMENTARIOS both allow NULL.
        cmd = "CREATE TABLE TIPOS_CONSTANCIA_GASTO (" &
         "TIPO TINYINT NOT NULL, " &
         "DESCRIPCION NVARCHAR(50), " &
         "COMENTARIOS NVARCHAR(512), " &
         "CONSTRAINT PK_TIPOS_CONSTANCIA_GASTOP PRIMARY KEY (TIPO))"

        Using DtaSELECT As New SqlCommand(cmd, trs.Connection, trs)
            DtaSELECT.ExecuteNonQuery()
        End Using

        ' Seeding right after creation, inside the same transaction, means a committed table
        ' always starts with the default rows.
        INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(
            ByVal trs As SqlTransaction,
            ByVal tipo As TiposConstanciaGastosENUM,
            ByVal descripcion As String,
            ByVal comentarios As String)

        Using DtaINSERT As New SqlCommand(
            "INSERT INTO TIPOS_CONSTANCIA_GASTO (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)",
            trs.Connection,
            trs)
            DtaINSERT.Parameters.AddWithValue("@TIPO", tipo)
            DtaINSERT.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            DtaINSERT.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            DtaINSERT.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Read's result is not checked. For a type with no row, reading the column throws
    ''' InvalidOperationException. A NULL DESCRIPCION comes back as an empty string, because
    ''' DBNull's ToString is empty.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION(
            ByVal tipo As TiposConstanciaGastosENUM) As String

        Using Cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            Cnn.Open()

            Using DtaSELECT As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONSTANCIA_GASTO WHERE TIPO = @TIPO", Cnn)
                DtaSELECT.Parameters.AddWithValue("@TIPO", CByte(tipo))
                Dim DtrSELECT As SqlDataReader

                DtrSELECT = DtaSELECT.ExecuteReader
                DtrSELECT.Read()
                SELECT_DESCRIPCION = DtrSELECT("descripcion").ToString
                DtrSELECT.Close()

            End Using
        End Using

    End Function

    Public Shared Function SELECT_COMENTARIOS(
            ByVal tipo As TiposConstanciaGastosENUM) As String

        Using Cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            Cnn.Open()

            Using DtaSELECT As New SqlCommand("SELECT COMENTARIOS FROM TIPOS_CONSTANCIA_GASTO WHERE TIPO = @TIPO", Cnn)
                DtaSELECT.Parameters.AddWithValue("@TIPO", CByte(tipo))
                Dim DtrSELECT As SqlDataReader

                DtrSELECT = DtaSELECT.ExecuteReader
                DtrSELECT.Read()
                ' Column 0 is COMENTARIOS, the only column the query selects. A missing row or a
                ' NULL value behaves as in SELECT_DESCRIPCION.
                SELECT_COMENTARIOS = DtrSELECT(0).ToString
                DtrSELECT.Close()

            End Using
        End Using

    End Function


    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)

        ' Clearing every row first keeps the two INSERTs below from breaking the TIPO primary key,
        ' so INICIALIZA can be rerun to restore the default pair.
        Using DtaDELETE_TIPOS_CONSTANCIA_GASTOS As New SqlCommand("DELETE FROM TIPOS_CONSTANCIA_GASTO", trs.Connection, trs)
            DtaDELETE_TIPOS_CONSTANCIA_GASTOS.ExecuteNonQuery()
        End Using

        INSERT(
            trs,
            TiposConstanciaGastosENUM.FacturaProveedor,
            "FACTURA DE PROVEEDOR",
            "Se pide imputar facturas por cada concepto de costo..")

        INSERT(
            trs,
            TiposConstanciaGastosENUM.Otros,
            "OTRO",
            "Incluye otros pagos como Sueldos, Impuestos, y similares.")

    End Sub

End Class
