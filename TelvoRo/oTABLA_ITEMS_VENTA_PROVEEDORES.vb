''' <summary>
''' Keeps the price each supplier charges for a sale item in TABLA_ITEMS_VENTA_PROVEEDORES, keyed by
''' REGISTRO_CUIT, item code and supplier number. Every statement other than CREATE is scoped to
''' mDB.REGISTRO_CUIT. Writes take the caller's transaction, and INSERT and UPDATE fill the audit
''' columns from DateTime.Now and mDB.USUARIO. Lookups open their own connection through
''' mDB.CADENA_CONEXION_SQLSERVER. SELECT_PRECIO returns -1 for a missing price, and a missing price
''' date comes back as DateTime.MinValue, which INSERT and UPDATE turn back into NULL.
''' </summary>
Public Class oTABLA_ITEMS_VENTA_PROVEEDORES

    ''' <summary>
    ''' The inner joins match on REGISTRO_CUIT as well as on the key column. A price row whose
    ''' supplier or item is missing is therefore left out, and rows of different REGISTRO_CUIT
    ''' values never pair up. There is no WHERE clause, so as written the query returns rows for
    ''' every REGISTRO_CUIT. The item's UNIDAD_MEDIDA appears twice, once under its own name and
    ''' once as UNIDAD_MEDIDA_MATERIA_PRIMA.
    ''' </summary>
    Public Shared SQL As String = "SELECT TABLA_ITEMS_VENTA.UNIDAD_MEDIDA, TABLA_ITEMS_VENTA_PROVEEDORES.*, TABLA_PROVEEDORES.NOMBRE " & _
                                  "AS NOMBRE_PROVEEDOR, TABLA_ITEMS_VENTA.DESCRIPCION AS DESCRIPCION_MATERIA_PRIMA, " & _
                                  "TABLA_ITEMS_VENTA.UNIDAD_MEDIDA AS UNIDAD_MEDIDA_MATERIA_PRIMA " & _
                                  "FROM TABLA_ITEMS_VENTA_PROVEEDORES INNER JOIN " & _
                                  "TABLA_PROVEEDORES ON TABLA_PROVEEDORES.REGISTRO_CUIT = TABLA_ITEMS_VENTA_PROVEEDORES.REGISTRO_CUIT AND " & _
                                  "TABLA_PROVEEDORES.NUMERO = TABLA_ITEMS_VENTA_PROVEEDORES.NUMERO_PROVEEDOR INNER JOIN " & _
                                  "TABLA_ITEMS_VENTA ON TABLA_ITEMS_VENTA.REGISTRO_CUIT = TABLA_ITEMS_VENTA_PROVEEDORES.REGISTRO_CUIT AND " & _
                                  "TABLA_ITEMS_VENTA.CODIGO = TABLA_ITEMS_VENTA_PROVEEDORES.CODIGO"

    ''' <summary>
    ''' Creates the table within trs. PRECIO is MONEY NOT NULL, so every row carries a price. F_ALTA
    ''' and F_MODI hold the times set by INSERT and UPDATE, and USUARIO holds the user of the last
    ''' write.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim sql As String = _
        "CREATE TABLE TABLA_ITEMS_VENTA_PROVEEDORES " & _
        "(REGISTRO_CUIT INTEGER NOT NULL, " & _
        "CODIGO NVARCHAR(12) NOT NULL, " & _
        "NUMERO_PROVEEDOR INT NOT NULL, " & _
        "PRECIO MONEY NOT NULL, " & _
        "FECHA_PRECIO DATE, " & _
        "F_ALTA DATETIME, " & _
        "F_MODI DATETIME, " & _
        "USUARIO NVARCHAR(30), " & _
        "CONSTRAINT PK_TABLA_ITEMS_VENTA_PROVEEDORES_MP PRIMARY KEY (REGISTRO_CUIT, CODIGO, NUMERO_PROVEEDOR))"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Adds one supplier price for the item; the primary key rejects a second row for the same item
    ''' and supplier. F_ALTA gets the local current time and USUARIO the value of mDB.USUARIO, while
    ''' F_MODI stays NULL until the first UPDATE. precio must fit MONEY, and unlike the price date
    ''' it has no sentinel that maps to NULL.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal codigo_item As String, _
                             ByVal numero_proveedor As Integer, _
                             ByVal precio As Decimal, _
                             ByVal fecha_precio As DateTime)

        Dim sql As String = "INSERT INTO TABLA_ITEMS_VENTA_PROVEEDORES " & _
        "(REGISTRO_CUIT, CODIGO, NUMERO_PROVEEDOR, PRECIO, FECHA_PRECIO, F_ALTA, USUARIO) " & _
        "VALUES (@REGISTRO_CUIT, @CODIGO, @NUMERO_PROVEEDOR, @PRECIO, @FECHA_PRECIO, @F_ALTA,  @USUARIO)"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo_item)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            cmd.Parameters.AddWithValue("@PRECIO", precio)
            ' fecha_precio is sent with the DATETIME parameter type, which starts in 1753.
            ' DateTime.MinValue, which SELECT_FECHA_PRECIO returns for a missing date, is
            ' stored as NULL.
            cmd.Parameters.AddWithValue("@FECHA_PRECIO", If(fecha_precio = DateTime.MinValue, CObj(DBNull.Value), CObj(fecha_precio)))
            cmd.Parameters.AddWithValue("@F_ALTA", DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Rewrites the price and price date of one item and supplier row. It sets F_MODI to the
    ''' current time and replaces USUARIO with mDB.USUARIO, leaving F_ALTA as INSERT set it. A
    ''' missing row is not an error, since the affected-row count is ignored.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal codigo_item As String, _
                             ByVal numero_proveedor As Integer, _
                             ByVal precio As Decimal, _
                             ByVal fecha_precio As DateTime)

        Dim sql As String = "UPDATE TABLA_ITEMS_VENTA_PROVEEDORES " & _
                            "SET PRECIO = @PRECIO, " & _
                            "FECHA_PRECIO = @FECHA_PRECIO, " & _
                            "F_MODI = @F_MODI, " & _
                            "USUARIO = @USUARIO " & _
                            "WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO " & _
                            "AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR"

        Using cmd As New SqlClient.SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo_item)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            cmd.Parameters.AddWithValue("@PRECIO", precio)
            ' Because the NULL mapping matches INSERT, a date read through SELECT_FECHA_PRECIO can
            ' be written back unchanged.
            cmd.Parameters.AddWithValue("@FECHA_PRECIO", If(fecha_precio = DateTime.MinValue, CObj(DBNull.Value), CObj(fecha_precio)))
            cmd.Parameters.AddWithValue("@F_MODI", DateTime.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Removes one item and supplier price row. Unlike the DELETE of the warehouse table, it does
    ''' not refresh the item's modification stamp.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, _
                             ByVal codigo_item As String, _
                             ByVal numero_proveedor As Integer)

        Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                              "AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO", codigo_item)
            cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Runs on a separate connection, outside any transaction the caller holds open. With the full
    ''' key given, the count is 0 or 1.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo As String, _
                                  ByVal numero_proveedor As Integer) As Boolean

        Using sqlConnection1 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection1.Open()

            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                  "AND CODIGO = @CODIGO AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", sqlConnection1)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                If CInt(cmd.ExecuteScalar()) > 0 Then
                    EXISTE = True
                Else
                    EXISTE = False
                End If
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Counts the items priced by this supplier under the current REGISTRO_CUIT. COUNT(*) comes
    ''' back as an Integer and is widened with CLng.
    ''' </summary>
    Public Shared Function SELECT_COUNT(ByVal numero_proveedor As Integer) As Long

        Using sqlConnection1 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection1.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_PROVEEDORES " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                  " AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", sqlConnection1)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                Return CLng(cmd.ExecuteScalar())
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the stored price, or -1 when no row matches or the column is NULL. Since PRECIO is
    ''' declared NOT NULL, -1 normally means the item has no price from this supplier. A price
    ''' actually stored as -1 gives the same result.
    ''' </summary>
    Public Shared Function SELECT_PRECIO(ByVal codigo As String, _
                                         ByVal numero_proveedor As Integer) As Decimal

        Using sqlConnection1 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection1.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT PRECIO FROM TABLA_ITEMS_VENTA_PROVEEDORES " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                  " AND CODIGO = @CODIGO " & _
                                                  "AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", sqlConnection1)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If dr.Read() Then
                    If Not dr(0) Is DBNull.Value Then
                        SELECT_PRECIO = CDec(dr(0))
                    Else
                        SELECT_PRECIO = -1
                    End If
                Else
                    SELECT_PRECIO = -1
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns the price date, or Nothing (DateTime.MinValue) for a NULL column and for no row.
    ''' Passing that value to INSERT or UPDATE stores NULL again. FECHA_PRECIO is a DATE column, so
    ''' values come back at midnight.
    ''' </summary>
    Public Shared Function SELECT_FECHA_PRECIO(ByVal codigo As String, _
                                               ByVal numero_proveedor As Integer) As DateTime

        Using sqlConnection1 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection1.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT FECHA_PRECIO FROM TABLA_ITEMS_VENTA_PROVEEDORES " & _
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT" & _
                                                  " AND CODIGO = @CODIGO " & _
                                                  "AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", sqlConnection1)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader()
                If dr.Read() Then
                    If Not dr(0) Is DBNull.Value Then
                        SELECT_FECHA_PRECIO = CDate(dr(0))
                    Else
                        SELECT_FECHA_PRECIO = Nothing
                    End If
                Else
                    SELECT_FECHA_PRECIO = Nothing
                End If
                dr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Moves all supplier prices from codigo_viejo to codigo_nuevo within trs. The statement fails
    ''' on the primary key if codigo_nuevo already has a price from one of the same suppliers. The
    ''' new code must fit NVARCHAR(12).
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, _
                                         ByVal codigo_viejo As String, _
                                         ByVal codigo_nuevo As String)

        Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA_PROVEEDORES " & _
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
    ''' True when the supplier has at least one item price under the current REGISTRO_CUIT. It runs
    ''' the same count as SELECT_COUNT and compares it with zero.
    ''' </summary>
    Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean

        Using sqlConnection1 As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            sqlConnection1.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_PROVEEDORES WHERE REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                                  "AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", sqlConnection1)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                If CLng(cmd.ExecuteScalar()) > 0 Then
                    EXISTE_PROVEEDOR = True
                Else
                    EXISTE_PROVEEDOR = False
                End If
            End Using
        End Using

    End Function

End Class
