''' <summary>
''' Stores rows of a code, a type and a description against a record in VENTAS_FACTURAS_ERRORES.
''' Rows are inserted one by one through INSERT or copied in bulk from COLA_VENTAS_FACTURAS_ERRORES
''' through INSERT_FROM_COLA. All methods run on the caller's SqlTransaction, and REGISTRO_CUIT
''' always comes from mDB.REGISTRO_CUIT.
''' </summary>
Public Class oVENTAS_FACTURAS_ERRORES
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sSQL As String
        ' With no primary key, a record can carry any number of rows. They are found through the
        ' non-unique index on the three key columns created next.
        sSQL = "CREATE TABLE VENTAS_FACTURAS_ERRORES (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INTEGER NOT NULL, CODIGO INT, TIPO NVARCHAR(255), DESCRIPCION NVARCHAR(255))"
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_FACTURAS_ERRORES ON VENTAS_FACTURAS_ERRORES (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal tipo As String, ByVal codigo As Integer, ByVal descripcion As String)
        ' The arguments list tipo before codigo, unlike the column order in CREATE. The named
        ' parameters still map each value to its own column.
        Using cmd As New SqlClient.SqlCommand("INSERT INTO VENTAS_FACTURAS_ERRORES (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, TIPO, CODIGO, DESCRIPCION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @TIPO, @CODIGO, @DESCRIPCION)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
        End Using
    End Sub
#Region "Cola"
    ''' <summary>
    ''' Inserts every row queued under registro_cola with REGISTRO set to registro, and returns
    ''' registro. The queue rows stay where they are.
    ''' </summary>
    Public Shared Function INSERT_FROM_COLA(ByVal trs As SqlClient.SqlTransaction, ByVal registro_cola As Integer, ByVal registro As Integer) As Integer
        Dim dt As New DataTable
        ' Only rows queued for the current local, mDB.P_NUMERO_LOCAL, are read. Setting the
        ' transaction is required because the connection already has trs pending.
        Using adp As New SqlClient.SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_ERRORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            adp.SelectCommand.Transaction = trs
            adp.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            adp.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            adp.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
            adp.Fill(dt)
        End Using
        ' The column and parameter lists are built from the queue's own schema, skipping the first
        ' three columns, which SELECT * is assumed to return as the key. The last comma of each
        ' list is trimmed afterwards.
        Dim sSQL_Campos As String = "REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO,"
        For i As Integer = 3 To dt.Columns.Count - 1
            sSQL_Campos = sSQL_Campos + dt.Columns(i).ColumnName + ","
        Next
        Dim sSQL_Parametros As String = "@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO,"
        For i As Integer = 3 To dt.Columns.Count - 1
            sSQL_Parametros = sSQL_Parametros + "@" + dt.Columns(i).ColumnName + ","
        Next
        sSQL_Campos = sSQL_Campos.Substring(0, sSQL_Campos.Length - 1)
        sSQL_Parametros = sSQL_Parametros.Substring(0, sSQL_Parametros.Length - 1)
        Dim sSQL As String
        sSQL = "INSERT INTO VENTAS_FACTURAS_ERRORES (" + sSQL_Campos + ") VALUES (" + sSQL_Parametros + ")"
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            ' Each queued row is inserted; with no queued row, nothing is inserted.
            For Each row As DataRow In dt.Rows
                ' Clearing and re-adding every parameter for each row keeps the names unique. The
                ' three key values are identical for all rows, with REGISTRO set to registro.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
                cmd.Parameters.AddWithValue("REGISTRO", registro)
                For i As Integer = 3 To dt.Columns.Count - 1
                    ' Values are copied exactly as read, so a DBNull in the queue is inserted as
                    ' NULL.
                    cmd.Parameters.AddWithValue("@" + dt.Columns(i).ColumnName, row(i))
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        Return registro
    End Function
#End Region
End Class
