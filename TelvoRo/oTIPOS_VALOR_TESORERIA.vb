' Creates and seeds TIPOS_VALOR_TESORERIA, the list of treasury value kinds (cash, cheques, bank
' account, tax withholdings), each with a description and a longer comment. It also reads a code's
' description. CREATE runs the DDL on the caller's transaction and seeds through INICIALIZA in
' that same transaction. SELECT_DESCRIPCION opens its own connection.
Imports System.Data.SqlClient

Public Class oTIPOS_VALOR_TESORERIA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        ' COMENTARIOS is a free-text note of up to 255 characters, kept beside the 50-character
        ' DESCRIPCION.
        Dim sql As String = "CREATE TABLE TIPOS_VALOR_TESORERIA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), COMENTARIOS NVARCHAR(255), CONSTRAINT PK_TIPOS_VALOR_TESORERIA PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Call INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction,
                             ByVal tipo As Byte,
                             ByVal descripcion As String,
                             ByVal comentarios As String)

        Dim sql As String = "INSERT INTO TIPOS_VALOR_TESORERIA (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)

            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            ' All three values are parameters, so quotes and accents in the comments need no
            ' escaping.
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As Byte) As String

        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_VALOR_TESORERIA WHERE TIPO = " & tipo, cnn)
                Dim lector As SqlClient.SqlDataReader = cmd.ExecuteReader
                lector.Read()
                ' The column is read by name. TIPO is the key, so at most one row can come back.
                SELECT_DESCRIPCION = lector("descripcion").ToString()
                lector.Close()
            End Using
        End Using

    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        ' Clearing first lets INICIALIZA run again on a populated table and leave exactly these
        ' eight rows.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_VALOR_TESORERIA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, 1, "EFECTIVO", "Dinero en efectivo en moneda local")
        INSERT(trs, 2, "OTROS VALORES", "Otros activos financieros, pagarés, letra de cambio, etc")
        INSERT(trs, 3, "CHEQUES DE TERCEROS", "Cheques")
        INSERT(trs, 4, "CHEQUE PROPIO", "Cheques propios")
        INSERT(trs, 5, "CUENTA BANCARIA", "Cuenta bancaria. Puede ser Caja de ahorro, cuenta corriente o plazo fijo")
        ' Codes 6-8 are withholdings suffered when collecting a sale, split into VAT (IVA), IIBB
        ' and any other tax.
        INSERT(trs, 6, "RETENCION IVA", "Retenciones pagadas al cobro de una venta")
        INSERT(trs, 7, "RETENCION IIBB", "Retenciones pagadas al cobro de una venta")
        INSERT(trs, 8, "OTRAS RETENCIONES IMPOSITIVAS", "Retenciones pagadas al cobro de una venta que no son de IVA ni IIBB")

    End Sub

End Class
