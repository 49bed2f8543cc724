''' <summary>
''' Creates, seeds and reads TIPOS_CONTROL_ENTREGA_FACTURA, where each
''' TiposControlEntregaFacturaVentaENUM code has a short name and a longer explanatory comment.
''' CREATE makes the table on the caller's transaction and immediately calls INICIALIZA. INICIALIZA
''' deletes all rows and inserts the four fixed entries through INSERT. Each of the two SELECT
''' functions opens its own connection and reads one column for a code.
''' </summary>
Public Class oTIPOS_CONTROL_ENTREGA_FACTURA


    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sCmd As String
        ' The limits here, 50 characters for DESCRIPCION and 512 for COMENTARIOS, bound the text
        ' INSERT may be given.
        sCmd = "CREATE TABLE TIPOS_CONTROL_ENTREGA_FACTURA (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), " & _
                "COMENTARIOS NVARCHAR(512), " & _
                 "CONSTRAINT PK_TIPOS_CONTROL_ENTREGA_FACTURA " & _
                 "PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sCmd, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposControlEntregaFacturaVentaENUM, ByVal descripcion As String, ByVal comentarios As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONTROL_ENTREGA_FACTURA (TIPO, DESCRIPCION, COMENTARIOS) " &
                                              "VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposControlEntregaFacturaVentaENUM) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONTROL_ENTREGA_FACTURA WHERE TIPO = " & tipo, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' The result of Read is not checked, so a code with no row makes the Item access
                ' below throw instead of returning a default.
                dr.Read()
                sRet = dr.Item("descripcion").ToString
                dr.Close()
            End Using
        End Using
        Return sRet
    End Function

    Public Shared Function SELECT_COMENTARIOS(ByVal tipo As TiposControlEntregaFacturaVentaENUM) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COMENTARIOS FROM TIPOS_CONTROL_ENTREGA_FACTURA WHERE TIPO = " & tipo, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                ' This reads COMENTARIOS by position; a NULL comment becomes "" through
                ' DBNull.ToString, but a missing row throws, as in SELECT_DESCRIPCION.
                sRet = dr.Item(0).ToString
                dr.Close()
            End Using
        End Using
        Return sRet
    End Function
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Deleting first lets this run again on a filled table without primary-key clashes.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONTROL_ENTREGA_FACTURA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' The stored TIPO numbers are the values of these enum members.
        INSERT(trs, TiposControlEntregaFacturaVentaENUM.Preguntar, "PREGUNTAR", "El sistema preguntará en cada comprobante el tipo de control de entrega de los productos que va a facturar.")
        INSERT(trs, TiposControlEntregaFacturaVentaENUM.Factura, "FACTURA", "Los Items de venta se entregan con la factura en mostrador o bien el despacho se realiza con la factura. La factura producirá la actualización del Stock.")
        INSERT(trs, TiposControlEntregaFacturaVentaENUM.Remito, "REMITO", "El Sistema hará un registro de control de Items facturados y no remitidos. El Stock quedará invariable hasta que se emita el correspondiente Remito.")
        INSERT(trs, TiposControlEntregaFacturaVentaENUM.Otro, "OTRO", "No aparece en factura sin remitir ni genera actualizaciones en stock.")
    End Sub
End Class
