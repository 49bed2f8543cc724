''' <summary>
''' Creates, seeds and reads TIPOS_CONTROL_FACTURACION_REMITO, where each
''' TiposControlFacturacionRemitoENUM code has a name and an explanatory comment. CREATE builds the
''' table on the caller's transaction and calls INICIALIZA. INICIALIZA wipes the table and inserts
''' three entries through INSERT_REMITO. SELECT_DESCRIPCION and SELECTCOMENTARIOS each read one
''' column for a code on a new connection.
''' </summary>
Public Class oTIPOS_CONTROL_FACTURACION_REMITO

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sCmd As String
        ' The limits of 50 characters for DESCRIPCION and 512 for COMENTARIOS bound what
        ' INSERT_REMITO may receive; TIPO must be 0 to 255 and unique.
        sCmd = "CREATE TABLE TIPOS_CONTROL_FACTURACION_REMITO (TIPO TINYINT NOT NULL, DESCRIPCION NVARCHAR(50), " & _
                "COMENTARIOS NVARCHAR(512), " & _
                 "CONSTRAINT PK_TIPOS_CONTROL_FACTURACION_REMITO " & _
                 "PRIMARY KEY (TIPO))"
        Using cmd As New SqlClient.SqlCommand(sCmd, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub
    Public Shared Sub INSERT_REMITO(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As TiposControlFacturacionRemitoENUM, ByVal descripcion As String, ByVal comentarios As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_CONTROL_FACTURACION_REMITO (TIPO, DESCRIPCION, COMENTARIOS) " & _
                                                   "VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As TiposControlFacturacionRemitoENUM) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_CONTROL_FACTURACION_REMITO WHERE TIPO = " & tipo, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                ' The result of Read is ignored: a code that was never seeded makes the Item
                ' access below throw.
                dr.Read()
                sRet = dr.Item("descripcion").ToString
                dr.Close()
            End Using
        End Using
        Return sRet
    End Function
    Public Shared Function SELECTCOMENTARIOS(ByVal tipo As TiposControlFacturacionRemitoENUM) As String
        Dim sRet As String
        Using cn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COMENTARIOS FROM TIPOS_CONTROL_FACTURACION_REMITO WHERE TIPO = " & tipo, cn)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
                dr.Read()
                ' This reads COMENTARIOS by position; a NULL comment comes back as "", while a
                ' missing row throws.
                sRet = dr.Item(0).ToString
                dr.Close()
            End Using
        End Using
        Return sRet
    End Function
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' The full reset means rerunning INICIALIZA leaves exactly the three rows below.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_CONTROL_FACTURACION_REMITO", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using


        ' Only these three enum codes exist after a reset, so any other value makes both SELECT
        ' functions throw.
        INSERT_REMITO(trs, TiposControlFacturacionRemitoENUM.Preguntar, "PREGUNTAR", "El Sistema preguntará el tipo de control de facturación en cada Remito que se emite.")
        INSERT_REMITO(trs, TiposControlFacturacionRemitoENUM.Controlado, "CONTROLADO", "Aparece en remitos sin facturar hasta que sea imputado en una o más facturas.")
        INSERT_REMITO(trs, TiposControlFacturacionRemitoENUM.NoControlado, "NO CONTROLADO", "No aparecerá en remitos sin facturar ni en imputar remitos cuando hace facturas.")
    End Sub
End Class
