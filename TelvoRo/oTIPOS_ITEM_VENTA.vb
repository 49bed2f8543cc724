''' <summary>
''' Creates and fills the lookup table of sale item types, keyed by a TINYINT from
''' mTiposGeneral.TiposItemsVentaENUM. CREATE issues the DDL and then calls INICIALIZA on the same
''' caller transaction; INICIALIZA clears the table and writes the Producto and Servicio rows
''' through INSERT. SELECT_DESCRIPCION reads a single description over its own connection.
''' </summary>
Public Class oTIPOS_ITEM_VENTA

    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Const CREAT_TIPOS_ITEMS_VENTA As String = "CREATE TABLE TIPOS_ITEM_VENTA (" _
            & "TIPO TINYINT NOT NULL, " _
            & "DESCRIPCION NVARCHAR(50), " _
            & "COMENTARIOS NVARCHAR(255), " _
            & "CONSTRAINT PK_TIPOS_ITEM_VENTA PRIMARY KEY (TIPO))"
        Using com As New SqlClient.SqlCommand(CREAT_TIPOS_ITEMS_VENTA, trs.Connection, trs)
            com.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposItemsVentaENUM, ByVal descripcion As String, ByVal comentarios As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_ITEM_VENTA (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
            ' The enum is passed as is here. SELECT_DESCRIPCION converts it with CByte, so only
            ' values fitting a byte can be looked up later.
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposItemsVentaENUM) As String
        SELECT_DESCRIPCION = ""
        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Dim SQL As String = "SELECT DESCRIPCION FROM TIPOS_ITEM_VENTA WHERE TIPO = @TIPO"
            Using cmd As New SqlClient.SqlCommand(SQL, cn)
                ' CByte matches the TINYINT key. A value above 255 or below 0 raises
                ' OverflowException before the reader is opened.
                cmd.Parameters.AddWithValue("@TIPO", CByte(tipo))
                Dim dtr As SqlClient.SqlDataReader
                dtr = cmd.ExecuteReader()
                ' Expects exactly the requested row to be present: the column is read right after
                ' Read, whether or not a row was found.
                dtr.Read()
                SELECT_DESCRIPCION = dtr("DESCRIPCION").ToString
                dtr.Close()
            End Using
        End Using
    End Function

    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        ' Clearing the table before the two inserts lets INICIALIZA be called again on an existing
        ' table without key collisions. Because this runs in the caller's transaction, the delete
        ' and the inserts commit or roll back together.
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_ITEM_VENTA", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT(trs, mTiposGeneral.TiposItemsVentaENUM.Producto, "PRODUCTO", "Son los Items de venta cuantificables. El sistema puede realizar control de Stock y control de entrega de productos facturados.")
        INSERT(trs, mTiposGeneral.TiposItemsVentaENUM.Servicio, "SERVICIO", "Son los Items de venta no cuantificables. No se realizará control de Stock ni control de entrega de productos facturados.")
    End Sub

End Class
