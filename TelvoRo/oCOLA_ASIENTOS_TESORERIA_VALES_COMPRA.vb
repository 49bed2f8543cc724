''' <summary>
''' Queues treasury voucher-purchase rows in a SQL Server table under a key of REGISTRO_CUIT, local
''' number and register number. CREATE builds the table and its index, INSERT copies a typed data
''' table into it, DELETE clears one key, and the select reads one key back into a fresh typed
''' table. CREATE, INSERT and DELETE run on the caller's transaction, so its commit or rollback
''' decides whether their changes persist. The select instead opens its own connection from
''' CADENA_CONEXION_SQLSERVER(). Every statement takes REGISTRO_CUIT from a value outside the class
''' rather than from a parameter.
''' </summary>
Public Class oCOLA_ASIENTOS_TESORERIA_VALES_COMPRA
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        Dim sql As String
        sql = "CREATE TABLE COLA_ASIENTOS_TESORERIA_VALES_COMPRA (" &
            "REGISTRO_CUIT INTEGER NOT NULL, " &
            "NUMERO_LOCAL TINYINT NOT NULL, " &
            "REGISTRO INTEGER NOT NULL, " &
            "REGISTRO_VALE_COMPRA INT, " &
            "SERIE NVARCHAR(1), " &
            "NUMERO INT, " &
            "FECHA DATETIME, " &
            "NOMBRE NVARCHAR(50), " &
            "USUARIO NVARCHAR(30), " &
            "IMPORTE_VALE MONEY, " &
            "IMPORTE MONEY, " &
            "RENGLON_IMPUTACION SMALLINT" &
            ")"
        ' The table and index are both created inside trs, so rolling it back discards both, and
        ' running this when the table already exists makes ExecuteNonQuery throw.
        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        ' The index is not unique, so inserting the same key and voucher register twice stores
        ' duplicate rows.
        Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_COLA_ASIENTOS_TESORERIA_VALES_COMPRA ON COLA_ASIENTOS_TESORERIA_VALES_COMPRA (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, REGISTRO_VALE_COMPRA)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Runs one INSERT per row of the data table, each with its own command, so an empty table
    ''' writes nothing and the first failure throws, leaving earlier rows to the caller's rollback.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal dtCOLA_ASIENTOS_TESORERIA_VALES_COMPRA As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRADataTable)
        For Each row As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRARow In dtCOLA_ASIENTOS_TESORERIA_VALES_COMPRA
            Using cmd As New SqlClient.SqlCommand("INSERT INTO COLA_ASIENTOS_TESORERIA_VALES_COMPRA (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, REGISTRO_VALE_COMPRA, SERIE, NUMERO, FECHA, NOMBRE, USUARIO, IMPORTE_VALE, IMPORTE, RENGLON_IMPUTACION ) " &
            "VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @REGISTRO_VALE_COMPRA, @SERIE, @NUMERO, @FECHA, @NOMBRE, @USUARIO, @IMPORTE_VALE, @IMPORTE, @RENGLON_IMPUTACION)", trs.Connection, trs)
                With row
                    ' REGISTRO_CUIT has no leading dot, so it is the outer value and not the row's
                    ' own column, and numero_local and registro likewise come from the arguments.
                    cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                    cmd.Parameters.AddWithValue("@REGISTRO", registro)
                    cmd.Parameters.AddWithValue("@REGISTRO_VALE_COMPRA", .REGISTRO_VALE_COMPRA)
                    cmd.Parameters.AddWithValue("@SERIE", .SERIE)
                    cmd.Parameters.AddWithValue("@NUMERO", .NUMERO)
                    cmd.Parameters.AddWithValue("@FECHA", .FECHA)
                    cmd.Parameters.AddWithValue("@NOMBRE", .NOMBRE)
                    cmd.Parameters.AddWithValue("@USUARIO", .USUARIO)
                    cmd.Parameters.AddWithValue("@IMPORTE_VALE", .IMPORTE_VALE)
                    cmd.Parameters.AddWithValue("@IMPORTE", .IMPORTE)
                    cmd.Parameters.AddWithValue("@RENGLON_IMPUTACION", .RENGLON_IMPUTACION)
                End With
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub
    ''' <summary>
    ''' Removes every queued row for this key within trs, and matching no rows is not an error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Using cmd As New SqlClient.SqlCommand("DELETE FROM COLA_ASIENTOS_TESORERIA_VALES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' numero_local is an Integer here but a Byte in INSERT and DELETE.
    ''' </summary>
    Public Shared Function SELECT_ASIENTOS_TESORERIA_VALES_COMPRA(ByVal numero_local As Integer, ByVal registro As Integer) As DataSetASIENTOS_TESORERIA.ASIENTOS_TESORERIA_VALES_COMPRADataTable
        Dim ds As New DataSetASIENTOS_TESORERIA
        Using da As New SqlClient.SqlDataAdapter("SELECT * FROM COLA_ASIENTOS_TESORERIA_VALES_COMPRA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", CADENA_CONEXION_SQLSERVER())
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            ' Fill opens and closes the connection itself, so when no row matches, the caller gets
            ' back an empty table.
            da.Fill(ds.ASIENTOS_TESORERIA_VALES_COMPRA)
        End Using
        Return ds.ASIENTOS_TESORERIA_VALES_COMPRA
    End Function
End Class
