' Creates and seeds TIPOS_REGIMEN_FACTURACION, the list of invoicing regimes with codes 1-5 and
' 99. CREATE runs the DDL on the caller's transaction and then calls INICIALIZA. INICIALIZA
' empties the table and re-inserts the fixed rows through INSERT in that same transaction. The
' class has no read method.
Imports System.Data.SqlClient

Public Class oTIPOS_REGIMEN_FACTURACION

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim sql As String = "CREATE TABLE TIPOS_REGIMEN_FACTURACION (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(40), CONSTRAINT PK_TIPOS_REGIMEN_FACTURACION PRIMARY KEY (TIPO))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        Call INICIALIZA(trs)

    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction,
                             ByVal tipo As Byte,
                             ByVal descripcion As String)

        Dim sql As String = "INSERT INTO TIPOS_REGIMEN_FACTURACION (TIPO, DESCRIPCION) VALUES (@TIPO, @DESCRIPCION)"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)

            ' Both values are parameters, so a duplicate tipo surfaces as a primary-key
            ' SqlException that the caller can roll back.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()

        End Using

    End Sub

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)

        ' Clearing first makes INICIALIZA repeatable: calling it again leaves exactly these six
        ' rows instead of failing on PK_TIPOS_REGIMEN_FACTURACION.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_REGIMEN_FACTURACION", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        INSERT(trs, 1, "FACTURA RECE")
        INSERT(trs, 2, "FACTURA RCEL")
        INSERT(trs, 3, "CONTROLADOR FISCAL")
        INSERT(trs, 4, "AUTOIMPRESOR")
        INSERT(trs, 5, "FORMULARIO PREIMPRESO")
        INSERT(trs, 99, "OTRO")

    End Sub

End Class
