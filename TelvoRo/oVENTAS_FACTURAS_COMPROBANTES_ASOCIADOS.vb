''' <summary>
''' Adds rows to VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS, either one row at a time through INSERT or
''' as a batch copied from COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS through INSERT_FROM_COLA.
''' Every method runs on the caller's SqlTransaction. REGISTRO_CUIT is always taken from
''' mDB.REGISTRO_CUIT, never from an argument, so rows are written under whatever value it holds at
''' call time.
''' </summary>
Public Class oVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sSQL As String
        ' There is no primary key. Rows are grouped only by the REGISTRO_CUIT, NUMERO_LOCAL,
        ' REGISTRO triple, and the non-unique index below covers it, so many rows may share one
        ' triple.
        sSQL = "CREATE TABLE VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INTEGER NOT NULL, TIPO SMALLINT, NUMERO1 SMALLINT, NUMERO2 INTEGER, CUIT NVARCHAR(11), FECHA DATETIME)"
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' This runs in the same transaction as CREATE TABLE, so a rollback in SQL Server removes
        ' both the table and the index.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS ON VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal tipo As Short,
                           ByVal numero1 As Integer, ByVal numero2 As Integer, ByVal cuit As String, ByVal fecha As Date)
        ' The local number and the record come from the caller, but REGISTRO_CUIT does not.
        Using cmd As New SqlClient.SqlCommand("INSERT INTO VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, TIPO, NUMERO1, NUMERO2,CUIT, FECHA) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @TIPO, @NUMERO1, @NUMERO2, @CUIT, @FECHA)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@TIPO", tipo)
            cmd.Parameters.AddWithValue("@NUMERO1", numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            cmd.Parameters.AddWithValue("@CUIT", cuit)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
        End Using
    End Sub
#Region "Cola"
    ''' <summary>
    ''' Copies every row queued under registro_cola into the live table under the new number
    ''' registro, and returns registro unchanged. The queue row is left in place.
    ''' </summary>
    Public Shared Function INSERT_FROM_COLA(ByVal trs As SqlClient.SqlTransaction, ByVal registro_cola As Integer, ByVal registro As Integer) As Integer
        Dim dt As New DataTable
        ' The queue is filtered by mDB.P_NUMERO_LOCAL rather than by an argument. The transaction
        ' must be set because the connection is already enlisted in trs.
        Using adp As New SqlClient.SqlDataAdapter("SELECT * FROM COLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
            adp.SelectCommand.Transaction = trs
            adp.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            adp.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            adp.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
            adp.Fill(dt)
        End Using
        ' Columns from index 3 onward are copied by name, which assumes SELECT * returns the three
        ' key columns first. For a queue with columns REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, TIPO,
        ' CUIT the list becomes "REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO,TIPO,CUIT,", and the
        ' trailing comma is trimmed below.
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
        sSQL = "INSERT INTO VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS (" + sSQL_Campos + ") VALUES (" + sSQL_Parametros + ")"
        Using cmd As New SqlClient.SqlCommand(sSQL, trs.Connection, trs)
            ' These three key parameters are shared by every row and stay in place for the whole
            ' loop. REGISTRO receives the new number instead of registro_cola.
            cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
            cmd.Parameters.AddWithValue("REGISTRO", registro)
            For Each row As DataRow In dt.Rows
                For i As Integer = 3 To dt.Columns.Count - 1
                    ' Every queued row is copied. When nothing is queued no row is
                    ' inserted.
                    cmd.Parameters.AddWithValue("@" + dt.Columns(i).ColumnName, row(i))
                Next
                cmd.ExecuteNonQuery()
                ' Only the per-row parameters added after the first three are removed. This lets
                ' the next row add the same names again without duplicates piling up.
                While cmd.Parameters.Count > 3
                    cmd.Parameters.RemoveAt(3)
                End While
            Next
        End Using
        Return registro
    End Function
#End Region
End Class
