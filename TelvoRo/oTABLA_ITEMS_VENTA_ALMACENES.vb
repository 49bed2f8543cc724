''' <summary>
''' Keeps per-warehouse stock settings for sale items in TABLA_ITEMS_VENTA_ALMACENES, one row per
''' REGISTRO_CUIT, item code and warehouse number. Every statement except CREATE uses
''' mDB.REGISTRO_CUIT as the first key value. Writes and one EXISTE overload run on the caller's
''' transaction. The SELECT_ readers and the other EXISTE overloads open their own connection
''' through mDB.CADENA_CONEXION_SQLSERVER, so they run outside that transaction. A NULL stock limit
''' reads back as -1 and a NULL inventory date as DateTime.MinValue, and the writers turn those
''' values back into NULL. INSERT and both DELETEs also refresh the item's modification stamp
''' through oTABLA_ITEMS_VENTA.UPDATE_F_MODI.
''' </summary>
Public Class oTABLA_ITEMS_VENTA_ALMACENES

    ''' <summary>
    ''' The warehouse of an item that lists none: no warehouse (Int16.MinValue, stored as NULL), so
    ''' its ticket posts no stock movement.
    ''' </summary>
    Public Const ALMACEN_DEFAULT As Short = Short.MinValue

    ''' <summary>
    ''' Creates the table inside the caller's transaction. The composite primary key allows at most
    ''' one row per REGISTRO_CUIT, item code and warehouse, which the single-row readers below rely
    ''' on. CODIGO holds at most 12 characters. The stock limits are FLOAT columns, although the
    ''' methods pass and return Decimal.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim sql As String = _
        "CREATE TABLE TABLA_ITEMS_VENTA_ALMACENES " & _
        "(REGISTRO_CUIT INTEGER NOT NULL, " & _
        "CODIGO NVARCHAR(12) NOT NULL, " & _
        "NUMERO_ALMACEN SMALLINT NOT NULL, " & _
        "STOCK_MINIMO FLOAT, " & _
        "STOCK_MAXIMO FLOAT, " & _
        "FECHA_INICIO DATETIME, " & _
        "FECHA_INVENTARIO DATE, " & _
        "CONSTRAINT PK_TABLA_ITEMS_VENTA_ALAMCENES PRIMARY KEY (REGISTRO_CUIT, CODIGO, NUMERO_ALMACEN))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Adds one warehouse row for the item under the current mDB.REGISTRO_CUIT. A second insert
    ''' with the same code and warehouse violates the primary key, and ExecuteNonQuery throws. Pass
    ''' -1 for a stock limit to store NULL, and Nothing (DateTime.MinValue) for fecha_inventario to
    ''' store NULL; fecha_inicio has no such mapping and is always sent as given.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal codigo As String, _
                             ByVal numero_almacen As Int16, _
                             ByVal stock_minimo As Decimal, _
                             ByVal stock_maximo As Decimal, _
                             ByVal fecha_inicio As DateTime, _
                             ByVal fecha_inventario As DateTime)

        Dim sql As String = _
            "INSERT INTO TABLA_ITEMS_VENTA_ALMACENES " & _
            "(REGISTRO_CUIT, CODIGO, NUMERO_ALMACEN, STOCK_MINIMO, STOCK_MAXIMO," & _
            " FECHA_INICIO, FECHA_INVENTARIO ) VALUES " & _
            "(@REGISTRO_CUIT, @CODIGO, @NUMERO_ALMACEN, @STOCK_MINIMO, @STOCK_MAXIMO, " & _
            "@FECHA_INICIO, @FECHA_INVENTARIO )"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            ' -1 is the sentinel for no limit. SELECT_STOCK_MINIMO and SELECT_STOCK_MAXIMO return
            ' NULL as -1, so a value read and written back stays NULL. Any other value, including
            ' other negatives such as -2, is stored as is.
            If stock_minimo <> -1 Then
                cmd.Parameters.AddWithValue("@STOCK_MINIMO", stock_minimo)
            Else
                cmd.Parameters.AddWithValue("@STOCK_MINIMO", DBNull.Value)
            End If
            If stock_maximo <> -1 Then
                cmd.Parameters.AddWithValue("@STOCK_MAXIMO", stock_maximo)
            Else
                cmd.Parameters.AddWithValue("@STOCK_MAXIMO", DBNull.Value)
            End If
            ' fecha_inicio must lie within the DATETIME range, because Nothing is not turned into
            ' NULL here as it is for fecha_inventario.
            cmd.Parameters.AddWithValue("@FECHA_INICIO", fecha_inicio)
            ' Comparing a DateTime with Nothing tests for DateTime.MinValue (January 1 of year 1).
            ' That is the value SELECT_FECHA_INVENTARIO returns for a NULL column or for no row.
            If fecha_inventario <> Nothing Then
                cmd.Parameters.AddWithValue("@FECHA_INVENTARIO", fecha_inventario)
            Else
                cmd.Parameters.AddWithValue("@FECHA_INVENTARIO", DBNull.Value)
            End If
            cmd.ExecuteNonQuery()
        End Using
        ' Runs after the insert in the same transaction, so the stamp and the new row commit or
        ' roll back together. Date.Now is the local machine time.
        oTABLA_ITEMS_VENTA.UPDATE_F_MODI(trs, codigo, Date.Now)

    End Sub

    ''' <summary>
    ''' Overwrites all four value columns of the row that matches the code and warehouse. It uses
    ''' the same -1 and DateTime.MinValue to NULL mappings as INSERT. If no row matches, nothing
    ''' changes and no error is raised, since the affected-row count is ignored. Unlike INSERT and
    ''' the DELETEs, it does not call oTABLA_ITEMS_VENTA.UPDATE_F_MODI.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal codigo As String, _
                             ByVal numero_almacen As Int16, _
                             ByVal stock_minimo As Decimal, _
                             ByVal stock_maximo As Decimal, _
                             ByVal fecha_inicio As DateTime, _
                             ByVal fecha_inventario As DateTime)

        Dim sql As String = _
            "UPDATE TABLA_ITEMS_VENTA_ALMACENES SET " & _
            "STOCK_MINIMO = @STOCK_MINIMO, " & _
            "STOCK_MAXIMO = @STOCK_MAXIMO, " & _
            "FECHA_INICIO = @FECHA_INICIO, " & _
            "FECHA_INVENTARIO = @FECHA_INVENTARIO " & _
            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO " & _
            "AND NUMERO_ALMACEN = @NUMERO_ALMACEN"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            If stock_minimo <> -1 Then
                cmd.Parameters.AddWithValue("@STOCK_MINIMO", stock_minimo)
            Else
                cmd.Parameters.AddWithValue("@STOCK_MINIMO", DBNull.Value)
            End If
            If stock_maximo <> -1 Then
                cmd.Parameters.AddWithValue("@STOCK_MAXIMO", stock_maximo)
            Else
                cmd.Parameters.AddWithValue("@STOCK_MAXIMO", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@FECHA_INICIO", fecha_inicio)
            If fecha_inventario <> Nothing Then
                cmd.Parameters.AddWithValue("@FECHA_INVENTARIO", fecha_inventario)
            Else
                cmd.Parameters.AddWithValue("@FECHA_INVENTARIO", DBNull.Value)
            End If
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Removes the one row for this item and warehouse; a missing row is not an error. The item's
    ''' modification stamp is refreshed afterwards even when nothing was deleted.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal codigo As String, _
                             ByVal numero_almacen As Int16)

        Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_ALMACENES " & _
                                              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO " & _
                                              "AND NUMERO_ALMACEN = @NUMERO_ALMACEN", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            cmd.ExecuteNonQuery()
        End Using
        oTABLA_ITEMS_VENTA.UPDATE_F_MODI(trs, codigo, Date.Now)

    End Sub

    ''' <summary>
    ''' Removes every warehouse row of the item under the current REGISTRO_CUIT in one statement. It
    ''' then refreshes the item's stamp in the same transaction, so an item with no rows only gets
    ''' the new stamp.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal codigo As String)

        Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_ALMACENES " & _
                                              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.ExecuteNonQuery()
        End Using
        oTABLA_ITEMS_VENTA.UPDATE_F_MODI(trs, codigo, Date.Now)

    End Sub

    ''' <summary>
    ''' Runs on its own connection, outside any transaction the caller holds open. To check rows
    ''' written in an open transaction, use the overload that takes trs. With the full key given,
    ''' the count is 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As String, _
                                  ByVal numero_almacen As Int16) As Boolean

        Using sqlConnection1 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection1.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                  "AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN", sqlConnection1)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' True when the item has a row for at least one warehouse under the current REGISTRO_CUIT.
    ''' Like the two-argument overload, it runs on its own connection.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As String) As Boolean

        Using sqlConnection1 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection1.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                  "AND CODIGO = @CODIGO", sqlConnection1)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Makes the same check as the codigo and numero_almacen overload, but runs on trs.Connection
    ''' inside trs. Rows that were inserted or deleted earlier in that transaction are therefore
    ''' reflected in the count.
    ''' </summary>
    Public Shared Function EXISTE(ByVal trs As SqlClient.SqlTransaction, _
                                  ByVal codigo As String, _
                                  ByVal numero_almacen As Int16) As Boolean

        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES " & _
                                              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                              "AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            If CInt(cmd.ExecuteScalar()) > 0 Then
                EXISTE = True
            Else
                EXISTE = False
            End If
        End Using

    End Function

    ''' <summary>
    ''' Has three kinds of result. A stored value is converted from FLOAT with CDec. A row whose
    ''' column is NULL gives -1. No matching row gives 0 (Nothing for Decimal), the same as a stored
    ''' limit of 0, so call EXISTE first when the difference matters.
    ''' </summary>
    Public Shared Function SELECT_STOCK_MINIMO(ByVal codigo As String, _
                                               ByVal numero_almacen As Int16) As Decimal

        Using sqlConnection As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT STOCK_MINIMO " & _
                                                  "FROM TABLA_ITEMS_VENTA_ALMACENES " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                  "AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN", sqlConnection)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                ' The primary key allows at most one match, so a single Read is enough.
                If dr.Read() Then
                    If Not dr(0) Is DBNull.Value Then
                        SELECT_STOCK_MINIMO = CDec(dr(0))
                    Else
                        SELECT_STOCK_MINIMO = -1
                    End If
                Else
                    SELECT_STOCK_MINIMO = Nothing
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Mirrors SELECT_STOCK_MINIMO for STOCK_MAXIMO. For example, a row inserted with stock_maximo
    ''' = -1 reads back as -1, while an item never assigned to the warehouse reads back as 0.
    ''' </summary>
    Public Shared Function SELECT_STOCK_MAXIMO(ByVal codigo As String, _
                                               ByVal numero_almacen As Int16) As Decimal

        Using sqlConnection As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT STOCK_MAXIMO " & _
                                                  "FROM TABLA_ITEMS_VENTA_ALMACENES " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                  "AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN", sqlConnection)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If dr.Read() Then
                    If Not dr(0) Is DBNull.Value Then
                        SELECT_STOCK_MAXIMO = CDec(dr(0))
                    Else
                        SELECT_STOCK_MAXIMO = -1
                    End If
                Else
                    SELECT_STOCK_MAXIMO = Nothing
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Renames the item code on all of its warehouse rows within trs. The statement fails on the
    ''' primary key if codigo_nuevo already has a row for one of the same warehouses. The new code
    ''' must also fit NVARCHAR(12). This method does not refresh the modification stamp.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, _
                                         ByVal codigo_viejo As String, _
                                         ByVal codigo_nuevo As String)

        Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA_ALMACENES " & _
                                              "SET CODIGO = @CODIGO_NUEVO " & _
                                              "WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                              "AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Returns Nothing (DateTime.MinValue) both when the column is NULL and when no row matches, so
    ''' the two cases give the same result. INSERT and UPDATE store that value back as NULL.
    ''' </summary>
    Public Shared Function SELECT_FECHA_INVENTARIO(ByVal codigo As String, _
                                                   ByVal numero_almacen As Int16) As DateTime

        Using sqlConnection As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT FECHA_INVENTARIO " & _
                                                  "FROM TABLA_ITEMS_VENTA_ALMACENES " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO " & _
                                                  "AND NUMERO_ALMACEN = @NUMERO_ALMACEN", sqlConnection)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If dr.Read() Then
                    If Not dr(0) Is DBNull.Value Then
                        ' FECHA_INVENTARIO is a DATE column, so the converted value is midnight of
                        ' that day.
                        SELECT_FECHA_INVENTARIO = Convert.ToDateTime(dr(0))
                    Else
                        SELECT_FECHA_INVENTARIO = Nothing
                    End If
                Else
                    SELECT_FECHA_INVENTARIO = Nothing
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Follows the same result rules as SELECT_FECHA_INVENTARIO, but the value keeps its time of
    ''' day because FECHA_INICIO is DATETIME. The Nothing it returns for NULL or for no row is sent
    ''' as is by INSERT and UPDATE, not as NULL.
    ''' </summary>
    Public Shared Function SELECT_FECHA_INICIO(ByVal codigo As String, _
                                               ByVal numero_almacen As Int16) As DateTime

        Using sqlConnection As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT FECHA_INICIO " & _
                                                  "FROM TABLA_ITEMS_VENTA_ALMACENES " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO " & _
                                                  "AND NUMERO_ALMACEN = @NUMERO_ALMACEN", sqlConnection)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If dr.Read() Then
                    If Not dr(0) Is DBNull.Value Then
                        SELECT_FECHA_INICIO = Convert.ToDateTime(dr(0))
                    Else
                        SELECT_FECHA_INICIO = Nothing
                    End If
                Else
                    SELECT_FECHA_INICIO = Nothing
                End If
                dr.Close()
            End Using
        End Using

    End Function

End Class
