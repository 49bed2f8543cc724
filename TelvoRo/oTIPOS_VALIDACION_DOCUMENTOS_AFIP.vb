' Keeps the lookup table of document validation choices, with codes 0 to 2. CREATE builds the
' table and seeds it via INICIALIZA, and INSERT adds rows, all on the caller's transaction.
' SELECT_DESCRIPCION reads one description through its own connection, outside that transaction.
Imports System.Data.SqlClient

Public Class oTIPOS_VALIDACION_DOCUMENTOS_AFIP
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        Dim Cmd As String

        Cmd = "CREATE TABLE TIPOS_VALIDACION_DOCUMENTOS_AFIP (" &
         "TIPO TINYINT NOT NULL, " &
         "DESCRIPCION NVARCHAR(60), " &
         "CONSTRAINT PK_TIPOS_VALIDACION_DOCUMENTOS_AFIP PRIMARY KEY (TIPO))"
        Using DtaSELECT As New SqlCommand(Cmd, trs.Connection, trs)
            DtaSELECT.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' tipo is a Byte, matching the TINYINT key. A code already present makes the INSERT fail on
    ''' the primary key.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String)

        Using DtaINSERT As New SqlCommand("INSERT INTO TIPOS_VALIDACION_DOCUMENTOS_AFIP (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            DtaINSERT.Parameters.AddWithValue("@TIPO", tipo)
            DtaINSERT.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            DtaINSERT.ExecuteNonQuery()
        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Byte) As String

        Using Cnn As New SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            Cnn.Open()
            Using DtaSELECT As New SqlCommand("SELECT DESCRIPCION FROM TIPOS_VALIDACION_DOCUMENTOS_AFIP WHERE TIPO = @TIPO", Cnn)
                DtaSELECT.Parameters.AddWithValue("@TIPO", tipo)
                Dim DtrSELECT As SqlDataReader

                DtrSELECT = DtaSELECT.ExecuteReader
                ' With no row for tipo, Read returns False and the column read throws. A NULL
                ' description yields an empty string.
                DtrSELECT.Read()
                SELECT_DESCRIPCION = DtrSELECT(0).ToString
                DtrSELECT.Close()

            End Using
        End Using

    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlTransaction)

        ' Deleting all rows before reinserting codes 0, 1 and 2 lets this run again on a populated
        ' table without key conflicts.
        Using DtaDELETE_TIPOS_VALIDACION_DOCUMENTOS_AFIP As New SqlCommand("DELETE FROM TIPOS_VALIDACION_DOCUMENTOS_AFIP", trs.Connection, trs)
            DtaDELETE_TIPOS_VALIDACION_DOCUMENTOS_AFIP.ExecuteNonQuery()
        End Using

        INSERT(trs, 0, "PREGUNTAR")
        INSERT(trs, 1, "VALIDAR")
        INSERT(trs, 2, "NO VALIDAR")

    End Sub

End Class
