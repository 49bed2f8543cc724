' Defines the table of purchase-order line types, simple or destined, and seeds it. CREATE runs
' the DDL on the caller's transaction and calls INICIALIZA, which clears and refills the table
' through INSERT. SELECT_DESCRIPCION reads one name over its own connection.
Imports TelvoRo.mDB

Public Class oTIPOS_RENGLON_ORDENES_COMPRA

    Public Shared Sub CREATE(trs As SqlClient.SqlTransaction)

        Dim strSQL As String = "CREATE TABLE TIPOS_RENGLON_ORDENES_COMPRA " _
                               & "(TIPO TINYINT NOT NULL, " _
                               & "DESCRIPCION NVARCHAR(40), " _
                               & "CONSTRAINT PK_TIPOS_RENGLON_ORDENES_COMPRA PRIMARY KEY (TIPO))"

        Using oCmd As New SqlClient.SqlCommand(strSQL, trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INICIALIZA(trs)

    End Sub

    ''' <summary>
    ''' A TIPO already in the table, or a description longer than 40 characters, makes the insert
    ''' throw within trs.
    ''' </summary>
    Public Shared Sub INSERT(trs As SqlClient.SqlTransaction, tipo As TiposRenglonOrdenCompraENUM, descripcion As String)

        Using oCmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_RENGLON_ORDENES_COMPRA (TIPO, DESCRIPCION)" _
                                               & " VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)

            oCmd.Parameters.AddWithValue("@TIPO", tipo)
            oCmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)

            oCmd.ExecuteNonQuery()

        End Using

    End Sub


    Public Shared Function SELECT_DESCRIPCION(tipo As TiposRenglonOrdenCompraENUM) As String

        Dim strSQL As String = "SELECT DESCRIPCION FROM TIPOS_RENGLON_ORDENES_COMPRA WHERE TIPO = " & tipo

        Using oCnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            oCnn.Open()

            Using oCmd As New SqlClient.SqlCommand(strSQL, oCnn)

                ' ExecuteScalar returns the first column of the first row. When no row matches, it
                ' gives Nothing, which CStr passes through as Nothing. A NULL DESCRIPCION arrives
                ' as DBNull, which CStr cannot convert, so the call throws.
                SELECT_DESCRIPCION = CStr(oCmd.ExecuteScalar)

            End Using
        End Using
    End Function


    ''' <summary>
    ''' Deleting first lets this be rerun on a filled table without a primary key violation.
    ''' </summary>
    Public Shared Sub INICIALIZA(trs As SqlClient.SqlTransaction)

        Using oCmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_RENGLON_ORDENES_COMPRA", trs.Connection, trs)
            oCmd.ExecuteNonQuery()
        End Using

        '* Inserto los registros estándares
        INSERT(trs, TiposRenglonOrdenCompraENUM.Simple, "SIMPLE")
        INSERT(trs, TiposRenglonOrdenCompraENUM.Destindado, "DESTINADO")

    End Sub

End Class
