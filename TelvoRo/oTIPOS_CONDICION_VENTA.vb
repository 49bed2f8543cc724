''' <summary>
''' Creates, seeds and reads the TIPOS_CONDICION_VENTA table, which maps each sale-condition code to
''' a description. CREATE runs on the caller's transaction and calls INICIALIZA to reset the table
''' to its two rows. SELECT_DESCRIPCION reads on a connection of its own.
''' </summary>
Public Class oTIPOS_CONDICION_VENTA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sCmd As String
        sCmd = "CREATE TABLE TIPOS_CONDICION_VENTA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(40), " & _
               "CONSTRAINT PK_TIPOS_CONDICION_VENTA PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sCmd, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As Byte, ByVal descripcion As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONDICION_VENTA (TIPO, DESCRIPCION) " & _
                                              "VALUES (@TIPO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposCondicionVentaENUM) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONDICION_VENTA WHERE TIPO = " & tipo, cn)
                ' ExecuteScalar returns Nothing when no row matches, and CStr(Nothing) is Nothing,
                ' so an unknown code gives Nothing rather than "". A NULL description would
                ' instead make CStr throw InvalidCastException.
                sRet = CStr(cmd.ExecuteScalar)
            End Using
        End Using
        Return sRet
    End Function
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONDICION_VENTA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Only codes 1 and 2 exist after a reset.
        INSERT(trs, 1, "CONTADO")
        INSERT(trs, 2, "CUENTA CORRIENTE")

    End Sub
End Class
