''' <summary>
''' Creates and fills the lookup table of reception types, keyed by a TINYINT taken from
''' mTiposGeneral.TiposComprobanteRecepcionEnum. CREATE and INICIALIZA both run inside a caller's
''' transaction: CREATE issues the DDL and then calls INICIALIZA, which empties the table and writes
''' the two rows through INSERT_RECEPCION. SELECT_DESCRIPCION instead opens its own connection to
''' read one description.
''' </summary>
Public Class oTIPOS_COMPROBANTE_RECEPCION


    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Const CREAT_TIPOS_COMPROBANTE_RECEPCION As String = "CREATE TABLE TIPOS_COMPROBANTE_RECEPCION (" _
            & "TIPO TINYINT NOT NULL, " _
            & "DESCRIPCION NVARCHAR(50), " _
            & "COMENTARIOS NVARCHAR(255), " _
            & "CONSTRAINT PK_TIPOS_COMPROBANTE_RECEPCION PRIMARY KEY (TIPO))"
        Using com As New SqlClient.SqlCommand(CREAT_TIPOS_COMPROBANTE_RECEPCION, trs.Connection, trs)
            com.ExecuteNonQuery()
        End Using
        INICIALIZA(trs)
    End Sub

    Public Shared Sub INSERT_RECEPCION(ByVal trs As SqlClient.SqlTransaction, ByVal tipo As mTiposGeneral.TiposComprobanteRecepcionEnum, ByVal descripcion As String, ByVal comentarios As String)
        Using cmd As New SqlClient.SqlCommand("INSERT INTO TIPOS_COMPROBANTE_RECEPCION (TIPO, DESCRIPCION, COMENTARIOS) VALUES (@TIPO, @DESCRIPCION, @COMENTARIOS)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@COMENTARIOS", comentarios)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Shared Function SELECT_DESCRIPCION(ByVal tipo As mTiposGeneral.TiposComprobanteRecepcionEnum) As String
        SELECT_DESCRIPCION = ""
        ' This runs on a fresh connection outside any caller transaction. It therefore reads only
        ' committed rows, not ones inserted by a seeding transaction that is still open.
        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TIPOS_COMPROBANTE_RECEPCION WHERE TIPO = @TIPO", cn)
                ' CByte matches the TINYINT column. An enum value outside 0 to 255 throws
                ' OverflowException here, before any query runs.
                cmd.Parameters.AddWithValue("@TIPO", CByte(tipo))
                Dim dtr As SqlClient.SqlDataReader
                dtr = cmd.ExecuteReader()
                ' Assumes the row exists: the column is read right after Read, without looking at
                ' Read's result.
                dtr.Read()
                SELECT_DESCRIPCION = dtr("descripcion").ToString
                dtr.Close()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Deleting first makes the seeding repeatable. Afterwards the table holds exactly the Factura
    ''' and Remito rows, and a rollback of the caller's transaction restores the previous contents.
    ''' </summary>
    Public Shared Sub INICIALIZA(ByVal trs As SqlClient.SqlTransaction)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM TIPOS_COMPROBANTE_RECEPCION", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        INSERT_RECEPCION(trs, mTiposGeneral.TiposComprobanteRecepcionEnum.Factura, "FACTURA", "Los Items de venta se entregan con la factura en mostrador o se despacho con la factura (remito factura). El Sistema asume que los productos fueron entregados y hace el seguimiento de entrega.")
        INSERT_RECEPCION(trs, mTiposGeneral.TiposComprobanteRecepcionEnum.Remito, "REMITO", "Los Items de venta se envían en un transporte con remito. Puede despacharse antes o después de emitir la factura. El Sistema hará un seguimiento de Items que aún falta despachar.")
    End Sub

End Class
