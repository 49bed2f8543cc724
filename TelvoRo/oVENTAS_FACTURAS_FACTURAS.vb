''' <summary>
''' Maintains VENTAS_FACTURAS_FACTURAS, where each row links a line (RENGLON) of one record to a
''' line of another record, identified by NUMERO_LOCAL_FACTURA and REGISTRO_FACTURA, together with a
''' CANTIDAD. INSERT, DELETE and INSERT_FROM_COLA write through the caller's SqlTransaction.
''' SELECT_CANTIDAD, SELECT_COUNT_REGISTRO_FACTRUA and EXISTE each open their own connection from
''' mDB.CADENA_CONEXION_SQLSERVER, outside that transaction. Every statement limits its rows to
''' mDB.REGISTRO_CUIT.
''' </summary>
Public Class oVENTAS_FACTURAS_FACTURAS
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sSQL As String
        ' The primary key spans all seven identifying columns, so a given pair of lines can be
        ' linked only once. A second INSERT with the same key fails even when its CANTIDAD
        ' differs, because CANTIDAD is not part of the key.
        sSQL = "CREATE TABLE VENTAS_FACTURAS_FACTURAS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INTEGER NOT NULL, RENGLON SMALLINT, NUMERO_LOCAL_FACTURA TINYINT NOT NULL, REGISTRO_FACTURA INTEGER NOT NULL, RENGLON_FACTURA INTEGER, CANTIDAD FLOAT, CONSTRAINT PK_VENTAS_FACTURAS_FACTURAS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA, RENGLON_FACTURA))"
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer,
                             ByVal renglon As Short, ByVal numero_local_factura As Byte, ByVal registro_factura As Integer, ByVal renglon_factura As Short, ByVal cantidad As Decimal)
        Dim sSQL As String
        ' cantidad is a Decimal but the column is FLOAT, so the value is stored as a binary
        ' floating-point number and SELECT_CANTIDAD converts it back to Decimal.
        sSQL = "INSERT INTO VENTAS_FACTURAS_FACTURAS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_FACTURA, REGISTRO_FACTURA, RENGLON_FACTURA, CANTIDAD) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @NUMERO_LOCAL_FACTURA, @REGISTRO_FACTURA, @RENGLON_FACTURA, @CANTIDAD)"
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
            cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
            cmd.Parameters.AddWithValue("@RENGLON_FACTURA", renglon_factura)
            cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer,
                             ByVal renglon As Short, ByVal numero_local_factura As Byte, ByVal registro_factura As Integer, ByVal renglon_factura As Short)
        Dim sSQL As String
        sSQL = "DELETE 
                           VENTAS_FACTURAS_FACTURAS 
                           WHERE 
                           REGISTRO_CUIT = @REGISTRO_CUIT AND 
                           NUMERO_LOCAL = @NUMERO_LOCAL AND 
                           REGISTRO = @REGISTRO AND 
                           RENGLON = @RENGLON AND 
                           NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND 
                           REGISTRO_FACTURA = @REGISTRO_FACTURA AND 
                           RENGLON_FACTURA = @RENGLON_FACTURA"
        ' The delete matches the full primary key, so at most one row is removed. When nothing
        ' matches, zero rows are affected and no error is raised.
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", numero_local_factura)
            cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
            ' renglon_factura is widened to Integer so the parameter is sent as int, matching the
            ' INTEGER column.
            cmd.Parameters.AddWithValue("@RENGLON_FACTURA", CInt(renglon_factura))
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Function SELECT_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer,
                                           ByVal renglon As Short, ByVal numero_local_factura As Short, ByVal registro_factura As Integer, ByVal renglon_factura As Short) As Decimal
        Dim ret As Decimal
        ' This opens a new connection outside the caller's transaction and closes it when the
        ' method returns.
        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT CANTIDAD FROM VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA AND RENGLON_FACTURA = @RENGLON_FACTURA", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", CInt(renglon))
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", CInt(numero_local_factura))
                cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
                cmd.Parameters.AddWithValue("@RENGLON_FACTURA", CInt(renglon_factura))
                ' With no matching row, ExecuteScalar returns Nothing, which the implicit
                ' conversion to Decimal turns into 0. A missing link therefore reads as a quantity
                ' of 0.
                ret = cmd.ExecuteScalar
            End Using
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' Counts link rows, not distinct records, that point at the given record, so a record linking
    ''' three of its lines to it adds 3. When incluye_registros_nc_anuladas is True, every such row
    ''' counts. Otherwise the rows are joined to VENTAS_FACTURAS on the linking record's key, and
    ''' only those with ANULADO = 0 count.
    ''' </summary>
    Public Shared Function SELECT_COUNT_REGISTRO_FACTRUA(ByVal numero_local_factura As Short, ByVal registro_factura As Integer, ByVal incluye_registros_nc_anuladas As Boolean) As Integer
        Dim ret As Integer
        If incluye_registros_nc_anuladas Then
            Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cn.Open()
                Dim sSQL As String
                ' NUMERO_LOCAL, RENGLON and RENGLON_FACTURA are not filtered, so links from any
                ' local and any line are included.
                sSQL = "SELECT COUNT(*) FROM VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA"
                Using cmd As New SqlClient.SqlCommand(sSQL, cn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", CInt(numero_local_factura))
                    cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
                    Dim Rde As SqlClient.SqlDataReader = cmd.ExecuteReader
                    ' COUNT(*) always yields exactly one row, so the result of Read() is not
                    ' checked before Rde(0) is read.
                    Rde.Read()
                    ret = Rde(0)
                    Rde.Close()
                End Using
            End Using
        Else
            Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cn.Open()
                Dim sSQL As String
                ' The join matches the linking record (NUMERO_LOCAL, REGISTRO), not the target
                ' record. Links without a VENTAS_FACTURAS row drop out, as do those whose ANULADO
                ' is anything but 0, NULL included.
                sSQL = "SELECT COUNT(*) FROM VENTAS_FACTURAS_FACTURAS INNER JOIN VENTAS_FACTURAS ON VENTAS_FACTURAS.REGISTRO_CUIT = VENTAS_FACTURAS_FACTURAS.REGISTRO_CUIT AND VENTAS_FACTURAS.NUMERO_LOCAL = VENTAS_FACTURAS_FACTURAS.NUMERO_LOCAL AND VENTAS_FACTURAS.REGISTRO = VENTAS_FACTURAS_FACTURAS.REGISTRO WHERE VENTAS_FACTURAS.ANULADO = 0 AND VENTAS_FACTURAS_FACTURAS.REGISTRO_CUIT = @REGISTRO_CUIT AND VENTAS_FACTURAS_FACTURAS.NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND VENTAS_FACTURAS_FACTURAS.REGISTRO_FACTURA = @REGISTRO_FACTURA"
                Using cmd As New SqlClient.SqlCommand(sSQL, cn)
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", CInt(numero_local_factura))
                    cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
                    Dim Rde As SqlClient.SqlDataReader = cmd.ExecuteReader
                    Rde.Read()
                    ret = Rde(0)
                    Rde.Close()
                End Using
            End Using
        End If
        Return ret
    End Function
    ''' <summary>
    ''' The filter uses the same seven columns as the primary key, so the count is 0 or 1. The
    ''' result is True only when that exact link exists.
    ''' </summary>
    Public Shared Function EXISTE(ByVal numero_local As Byte, ByVal registro As Integer,
                                  ByVal renglon As Short, ByVal numero_local_factura As Short, ByVal registro_factura As Integer, ByVal renglon_factura As Short) As Boolean
        Dim cant As Integer
        Using cn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON AND NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA AND REGISTRO_FACTURA = @REGISTRO_FACTURA AND RENGLON_FACTURA = @RENGLON_FACTURA", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                ' The Short arguments are widened with CInt so they are sent as int parameters.
                cmd.Parameters.AddWithValue("@RENGLON", CInt(renglon))
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL_FACTURA", CInt(numero_local_factura))
                cmd.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura)
                cmd.Parameters.AddWithValue("@RENGLON_FACTURA", CInt(renglon_factura))
                cant = cmd.ExecuteScalar
            End Using
        End Using
        If cant > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#Region "Cola"
    ''' <summary>
    ''' Copies the links queued under registro_cola into the live table with REGISTRO replaced
    ''' by registro. The queue is not cleared.
    ''' </summary>
    Public Shared Function INSERT_FROM_COLA(ByVal trs As SqlClient.SqlTransaction, ByVal registro_cola As Integer, ByVal registro As Integer) As Integer
        Dim dt As New DataTable
        Using adp As New SqlClient.SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            adp.SelectCommand.Transaction = trs
            adp.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            adp.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            adp.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
            adp.Fill(dt)
        End Using
        ' The column and parameter lists come from the queue schema starting at index 3, which
        ' assumes SELECT * returns the three key columns first. The trailing commas are trimmed
        ' below.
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
        sSQL = "INSERT INTO VENTAS_FACTURAS_FACTURAS (" + sSQL_Campos + ") VALUES (" + sSQL_Parametros + ")"
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            ' Parameters are created once with the first queued row's values and then reused, with
            ' later rows only overwriting values by name. dt.Rows(0) requires at least one queued
            ' row; with none, an exception is raised before anything is inserted.
            cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            cmd.Parameters.AddWithValue("REGISTRO", registro)
            For i As Integer = 3 To dt.Columns.Count - 1
                cmd.Parameters.AddWithValue("@" + dt.Columns(i).ColumnName, dt.Rows(0)(i))
            Next
            cmd.ExecuteNonQuery()
            ' The loop starts at 1 because row 0 was already inserted above. For three queued
            ' rows, the first ExecuteNonQuery writes row 0 and this loop writes rows 1 and 2, all
            ' under the new REGISTRO.
            For r As Integer = 1 To dt.Rows.Count - 1
                For i As Integer = 3 To dt.Columns.Count - 1
                    cmd.Parameters("@" + dt.Columns(i).ColumnName).Value = dt.Rows(r)(i)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using
        ' The value returned is simply the registro argument, not anything read back from the
        ' database.
        Return registro
    End Function
#End Region
End Class
