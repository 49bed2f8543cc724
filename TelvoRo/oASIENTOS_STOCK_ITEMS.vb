''' <summary>
''' Reads and writes the item lines of stock entries in ASIENTOS_STOCK_ITEMS, each line keyed by
''' REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO and RENGLON. Every query filters on the REGISTRO_CUIT
''' value in scope rather than on a parameter, so callers only choose the local, registro, line and
''' filters. The writing methods run on the caller's transaction and connection, so several changes
''' commit or roll back together, while the EXISTE and CALCULAR methods open their own connection
''' through CADENA_CONEXION_SQLSERVER(Integer.MinValue). Integer.MinValue, Date.MinValue and an
''' empty string act as "no value" markers that become NULL or drop a filter. Stock is derived as
''' the sum of CANTIDAD_INGRESO minus CANTIDAD_EGRESO over the matching lines.
''' </summary>
Public Class oASIENTOS_STOCK_ITEMS

    ''' <summary>
    ''' Base SELECT for item lines with header, warehouse, movement type and supplier columns added.
    ''' Every join is LEFT, so a line is returned even when its header, warehouse, movement type or
    ''' supplier row is missing, and the joined columns are then NULL. The movement type is reached
    ''' through the header's TIPO_MOVIMIENTO, so it is NULL whenever the header is. NOMBRE_PROVEEDOR
    ''' is 'PROPIA' for supplier 0, the supplier's name for any other non-null number (NULL if no
    ''' such supplier exists), and '' when NUMERO_PROVEEDOR is NULL.
    ''' </summary>
    Public Shared ReadOnly Property SQL As String
        Get
            SQL = "SELECT ASIENTOS_STOCK_ITEMS.*" &
            ", ASIENTOS_STOCK.ANULADO" &
            ", ASIENTOS_STOCK.DESCRIPCION AS DESCRIPCION_ASIENTO_STOCK" &
            ", ASIENTOS_STOCK.FECHA" &
            ", ASIENTOS_STOCK.NOMBRE_COMPROBANTE" &
            ", ASIENTOS_STOCK.COMPROBANTE_LETRA" &
            ", ASIENTOS_STOCK.COMPROBANTE_NUMERO1" &
            ", ASIENTOS_STOCK.COMPROBANTE_NUMERO2" &
            ", ASIENTOS_STOCK.NOMBRE" &
            ", ASIENTOS_STOCK.F_ALTA" &
            ", CASE WHEN ASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDOR = 0 THEN 'PROPIA' WHEN NOT ASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDOR IS NULL THEN TABLA_PROVEEDORES.NOMBRE ELSE '' END AS NOMBRE_PROVEEDOR" &
            ", TIPOS_MOVIMIENTO_STOCK.DESCRIPCION AS DESCRIPCION_TIPO_MOVIMIENTO" &
            ", TABLA_ALMACENES.DESCRIPCION AS DESCRIPCION_ALMACEN" &
            " FROM ASIENTOS_STOCK_ITEMS" &
            " LEFT JOIN ASIENTOS_STOCK ON ASIENTOS_STOCK.REGISTRO_CUIT = ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT AND ASIENTOS_STOCK.NUMERO_LOCAL = ASIENTOS_STOCK_ITEMS.NUMERO_LOCAL AND ASIENTOS_STOCK.REGISTRO = ASIENTOS_STOCK_ITEMS.REGISTRO" &
            " LEFT JOIN TABLA_ALMACENES ON TABLA_ALMACENES.REGISTRO_CUIT = ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT AND TABLA_ALMACENES.NUMERO = ASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN" &
            " LEFT JOIN TIPOS_MOVIMIENTO_STOCK ON TIPOS_MOVIMIENTO_STOCK.TIPO = ASIENTOS_STOCK.TIPO_MOVIMIENTO" &
            " LEFT JOIN TABLA_PROVEEDORES ON TABLA_PROVEEDORES.REGISTRO_CUIT = ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT AND TABLA_PROVEEDORES.NUMERO = ASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDOR"
        End Get
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Creates the table and its lote index inside trs; SQL Server DDL is transactional, so rolling
    ''' back after a failed index creation also removes the table.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

        Dim s_sql As String

        ' The primary key forbids two lines with the same RENGLON in one registro of one local and
        ' CUIT; every other column accepts NULL.
        s_sql = "CREATE TABLE ASIENTOS_STOCK_ITEMS" &
            " (REGISTRO_CUIT INTEGER NOT NULL" &
            ", NUMERO_LOCAL TINYINT NOT NULL" &
            ", REGISTRO INTEGER NOT NULL" &
            ", RENGLON SMALLINT NOT NULL" &
            ", CODIGO NVARCHAR(12)" &
            ", DESCRIPCION NVARCHAR(255)" &
            ", UNIDAD_MEDIDA NVARCHAR(30)" &
            ",  NUMERO_ALMACEN SMALLINT" &
            ", TIPO_ITEM_STOCK NVARCHAR(50)" &
            ", CANTIDAD_INGRESO FLOAT" &
            ", CANTIDAD_EGRESO FLOAT" &
            ", PRECIO_COMPRA MONEY" &
            ", FECHA_PRECIO_COMPRA DATETIME" &
            ", NUMERO_LOTE NVARCHAR(12)" &
            ", NUMERO_PROVEEDOR INTEGER" &
            ", OBSERVACIONES NVARCHAR(255)" &
            ", CONSTRAINT PK_ASIENTOS_STOCK_ITEMS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON))"

        Using oRecord As New SqlClient.SqlCommand(s_sql, trs.Connection, trs)
            oRecord.ExecuteNonQuery()
        End Using

        ' AGREGO NUMERO_LOTE

        Using oRecord As New SqlClient.SqlCommand("CREATE INDEX IX_ASIENTOS_STOCK_ITEMS_NUMERO_LOTE ON ASIENTOS_STOCK_ITEMS (NUMERO_LOTE)", trs.Connection, trs)
            ' Non-unique index on NUMERO_LOTE, the column that EXISTE_NUMERO_LOTE, SELECT_LOTES
            ' and the filtered CALCULAR_STOCK filter or group on.
            oRecord.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Inserts each row of the dataset's ASIENTOS_STOCK_ITEMS table, taking local and registro from
    ''' the arguments and only RENGLON from each row. Because of the primary key, lines already
    ''' stored for this registro, or two rows with the same RENGLON, make the insert throw; DELETE
    ''' clears the registro first. An empty table inserts nothing.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction _
                           , ByVal numero_local As Byte _
                           , ByVal registro As Integer _
                           , ByVal dsASIENTOS_STOCK As DataSetASIENTOS_STOCK)

        Dim s_sql As String

        For Each oRow As DataSetASIENTOS_STOCK.ASIENTOS_STOCK_ITEMSRow In dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS

            s_sql = "INSERT INTO ASIENTOS_STOCK_ITEMS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, CODIGO, DESCRIPCION, UNIDAD_MEDIDA, NUMERO_ALMACEN, TIPO_ITEM_STOCK, NUMERO_LOTE, NUMERO_PROVEEDOR, CANTIDAD_INGRESO, CANTIDAD_EGRESO,PRECIO_COMPRA, FECHA_PRECIO_COMPRA,OBSERVACIONES)" &
                " VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @CODIGO, @DESCRIPCION, @UNIDAD_MEDIDA, @NUMERO_ALMACEN, @TIPO_ITEM_STOCK, @NUMERO_LOTE, @NUMERO_PROVEEDOR, @CANTIDAD_INGRESO, @CANTIDAD_EGRESO,@PRECIO_COMPRA,@FECHA_PRECIO_COMPRA,@OBSERVACIONES)"

            ' A fresh command per row, each on the caller's connection and transaction, so a
            ' failure on one row can be rolled back together with the rows already written.
            Using oRecord As New SqlClient.SqlCommand(s_sql, trs.Connection, trs)
                oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oRecord.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                oRecord.Parameters.AddWithValue("@REGISTRO", registro)
                oRecord.Parameters.AddWithValue("@RENGLON", oRow.RENGLON)
                oRecord.Parameters.AddWithValue("@CODIGO", oRow.CODIGO)
                oRecord.Parameters.AddWithValue("@DESCRIPCION", oRow.DESCRIPCION)
                oRecord.Parameters.AddWithValue("@UNIDAD_MEDIDA", oRow.UNIDAD_MEDIDA)
                oRecord.Parameters.AddWithValue("@NUMERO_ALMACEN", oRow.NUMERO_ALMACEN)
                oRecord.Parameters.AddWithValue("@TIPO_ITEM_STOCK", oRow.TIPO_ITEM_STOCK)
                oRecord.Parameters.AddWithValue("@NUMERO_LOTE", oRow.NUMERO_LOTE)

                ' Integer.MinValue marks a line without supplier and is stored as NULL, which the
                ' SQL property shows as an empty supplier name; 0 is stored as is and shows as
                ' 'PROPIA'.
                If oRow.NUMERO_PROVEEDOR <> Integer.MinValue Then
                    oRecord.Parameters.AddWithValue("@NUMERO_PROVEEDOR", oRow.NUMERO_PROVEEDOR)
                Else
                    oRecord.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
                End If

                oRecord.Parameters.AddWithValue("@CANTIDAD_INGRESO", oRow.CANTIDAD_INGRESO)
                oRecord.Parameters.AddWithValue("@CANTIDAD_EGRESO", oRow.CANTIDAD_EGRESO)
                oRecord.Parameters.AddWithValue("@PRECIO_COMPRA", oRow.PRECIO_COMPRA)

                ' Date.MinValue marks an unknown purchase-price date and is stored as NULL instead
                ' of being sent as a date.
                If oRow.FECHA_PRECIO_COMPRA <> Date.MinValue Then
                    oRecord.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", oRow.FECHA_PRECIO_COMPRA)
                Else
                    oRecord.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", DBNull.Value)
                End If

                oRecord.Parameters.AddWithValue("@OBSERVACIONES", oRow.OBSERVACIONES)

                oRecord.ExecuteNonQuery()

            End Using

        Next

    End Sub

    ''' <summary>
    ''' Removes every line of the registro at once, whatever its RENGLON; no matching rows is not an
    ''' error.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction _
                           , ByVal numero_local As Byte _
                           , ByVal registro As Integer)

        Using oRecord As New SqlClient.SqlCommand("DELETE FROM ASIENTOS_STOCK_ITEMS" &
                " WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                " AND NUMERO_LOCAL = @NUMERO_LOCAL" &
                " AND REGISTRO = @REGISTRO", trs.Connection, trs)
            oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oRecord.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            oRecord.Parameters.AddWithValue("@REGISTRO", registro)
            oRecord.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' True if any line for the CUIT in scope, in any local or registro, uses the code; runs on its
    ''' own connection, outside any transaction.
    ''' </summary>
    Public Shared Function EXISTE_CODIGO(ByVal codigo As String) As Boolean

        Using oConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConnection.Open()

            Using oRecord As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_STOCK_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", oConnection)
                oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oRecord.Parameters.AddWithValue("@CODIGO", codigo)
                ' COUNT(*) returns an int, so CInt cannot overflow here.
                If CInt(oRecord.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using

        End Using

    End Function

    ''' <summary>
    ''' True when any line of this CUIT refers to the warehouse number, in any local or registro.
    ''' </summary>
    Public Shared Function SELECT_EXISTE_NUMERO_ALMACEN(ByVal numero_almacen As Short) As Boolean

        Using oConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConnection.Open()

            Using oRecord As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_STOCK_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_ALMACEN = @NUMERO_ALMACEN", oConnection)
                oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oRecord.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                If CLng(oRecord.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using

        End Using

    End Function

    ''' <summary>
    ''' True only when one and the same line carries both this code and this item type.
    ''' </summary>
    Public Shared Function EXISTE_TIPO_ITEM_STOCK(ByVal codigo As String _
                                                , ByVal tipo_item_stock As String) As Boolean

        Using oConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConnection.Open()

            Using oRecord As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_STOCK_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND TIPO_ITEM_STOCK = @TIPO_ITEM_STOCK", oConnection)
                oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oRecord.Parameters.AddWithValue("@CODIGO", codigo)
                oRecord.Parameters.AddWithValue("@TIPO_ITEM_STOCK", tipo_item_stock)
                If CLng(oRecord.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Tells whether an incoming line exists for the code and warehouse, optionally narrowed by
    ''' lote and supplier. Only lines with CANTIDAD_INGRESO not zero count, so pure exits and lines
    ''' with a NULL ingreso are excluded.
    ''' </summary>
    Public Shared Function EXISTE_NUMERO_LOTE(ByVal codigo As String _
                                            , ByVal numero_almacen As Integer _
                                            , ByVal numero_lote As String _
                                            , ByVal numero_proveedor As Integer) As Boolean

        Dim s_where As String = "REGISTRO_CUIT = @REGISTRO_CUIT" &
            " AND CODIGO = @CODIGO" &
            " AND NUMERO_ALMACEN = @NUMERO_ALMACEN"

        ' An empty lote leaves lote out of the filter; in VB a Nothing string also compares equal
        ' to "", so it is treated the same way.
        If numero_lote <> "" Then
            s_where += " AND NUMERO_LOTE = @NUMERO_LOTE"
        End If

        ' Integer.MinValue means any supplier, while 0 still filters to supplier 0.
        If numero_proveedor <> Integer.MinValue Then
            s_where += " AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR"
        End If

        Using oConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConnection.Open()

            ' Example: codigo "A1", almacen 3, lote "" and supplier Integer.MinValue give WHERE
            ' CANTIDAD_INGRESO <> 0 AND REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND
            ' NUMERO_ALMACEN = @NUMERO_ALMACEN, with three parameters.
            Using oRecord As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_STOCK_ITEMS WHERE CANTIDAD_INGRESO <> 0 AND " & s_where, oConnection)
                oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oRecord.Parameters.AddWithValue("@CODIGO", codigo)
                oRecord.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                ' Parameters are added under the same conditions that put their placeholders into
                ' s_where; a placeholder without its parameter makes SQL Server reject the
                ' command.
                If numero_lote <> "" Then
                    oRecord.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
                End If
                If numero_proveedor <> Integer.MinValue Then
                    oRecord.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                End If
                If CLng(oRecord.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Supplier 0 counts like any other number; lines with a NULL supplier never match.
    ''' </summary>
    Public Shared Function SELECT_EXISTE_NUMERO_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean

        Using oConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConnection.Open()

            Using oRecord As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_STOCK_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", oConnection)
                oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oRecord.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                Return CInt(oRecord.ExecuteScalar) > 0
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Renames the code on every line of this CUIT, across all locals and registros, in the
    ''' caller's transaction. If codigo_nuevo is already in use, both sets of lines end up under one
    ''' code and CALCULAR_STOCK then sums them together.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction _
                                        , ByVal codigo_viejo As String _
                                        , ByVal codigo_nuevo As String)

        Dim s_sql As String

        s_sql = "UPDATE ASIENTOS_STOCK_ITEMS" &
                " SET CODIGO = @CODIGO_NUEVO" &
                " WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                " AND CODIGO = @CODIGO_VIEJO"

        Using oRecord As New SqlClient.SqlCommand(s_sql, trs.Connection, trs)
            oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oRecord.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            oRecord.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            oRecord.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Changes the lote of exactly one line, found by the full primary key, and then stamps the
    ''' header as modified.
    ''' </summary>
    Public Shared Sub UPDATE_NUMERO_LOTE(ByVal trs As SqlClient.SqlTransaction _
                                       , ByVal numero_local As Byte _
                                       , ByVal registro As Integer _
                                       , ByVal renglon As Short _
                                       , ByVal numero_lote As String)

        Dim s_sql As String

        s_sql = "UPDATE ASIENTOS_STOCK_ITEMS" &
                " SET NUMERO_LOTE = @NUMERO_LOTE" &
                " WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                " AND NUMERO_LOCAL = @NUMERO_LOCAL" &
                " AND REGISTRO = @REGISTRO" &
                " AND RENGLON = @RENGLON "

        Using oRecord As New SqlClient.SqlCommand(s_sql, trs.Connection, trs)
            oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oRecord.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            oRecord.Parameters.AddWithValue("@REGISTRO", registro)
            oRecord.Parameters.AddWithValue("@RENGLON", renglon)
            oRecord.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
            oRecord.ExecuteNonQuery()
        End Using

        ' Runs in the same transaction, so the line change and the header stamp with Date.Now and
        ' USUARIO commit or roll back together.
        oASIENTOS_STOCK.UPDATE_F_MODI(trs, numero_local, registro, Date.Now, USUARIO)

    End Sub

    ''' <summary>
    ''' Moves every line of the registro to the same warehouse, overwriting the per-line values;
    ''' unlike UPDATE_NUMERO_LOTE, it does not call oASIENTOS_STOCK.UPDATE_F_MODI.
    ''' </summary>
    Public Shared Sub RECTIFICAR_NUMERO_ALMACEN(ByVal trs As SqlClient.SqlTransaction _
                                              , ByVal numero_local As Byte _
                                              , ByVal registro As Integer _
                                              , ByVal numero_almacen As Short)

        Dim s_sql As String

        s_sql = "UPDATE ASIENTOS_STOCK_ITEMS" &
                " SET NUMERO_ALMACEN = @NUMERO_ALMACEN" &
                " WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                " AND NUMERO_LOCAL = @NUMERO_LOCAL" &
                " AND REGISTRO = @REGISTRO"

        Using oRecord As New SqlClient.SqlCommand(s_sql, trs.Connection, trs)
            oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oRecord.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            oRecord.Parameters.AddWithValue("@REGISTRO", registro)
            oRecord.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            oRecord.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Lists the distinct lotes that had an incoming quantity for the code, across all locals,
    ''' warehouses and suppliers of this CUIT.
    ''' </summary>
    Public Shared Function SELECT_LOTES(ByVal codigo As String) As DataTable

        Dim oDataTable As New DataTable
        Dim s_sql As String

        ' GROUP BY yields one row per lote, and all NULL lotes collapse into one row. NUMERO_LOTE
        ' is text, so DESC orders by characters: "9" comes before "10" and "10" before "1". SQL
        ' Server sorts NULL lowest, so the NULL row comes last and is the first to fall outside
        ' TOP 100.
        s_sql = "SELECT TOP 100 NUMERO_LOTE" &
                " FROM ASIENTOS_STOCK_ITEMS" &
                " WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                " AND CODIGO = @CODIGO" &
                " AND CANTIDAD_INGRESO <> 0" &
                " GROUP BY NUMERO_LOTE" &
                " ORDER BY NUMERO_LOTE DESC"

        ' The adapter opens and closes its own connection during Fill; the table comes back with
        ' the single NUMERO_LOTE column and is empty when nothing matches.
        Using oAdapter As New SqlClient.SqlDataAdapter(s_sql, CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            oAdapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            oAdapter.SelectCommand.Parameters.AddWithValue("@CODIGO", codigo)
            oAdapter.Fill(oDataTable)
        End Using

        Return oDataTable

    End Function

    ''' <summary>
    ''' Current stock of a code across every local, warehouse, lote and supplier of this CUIT.
    ''' </summary>
    Public Shared Function CALCULAR_STOCK(ByVal codigo As String) As Decimal

        Dim s_sql As String

        s_sql = "SELECT ISNULL(SUM(CANTIDAD_INGRESO - CANTIDAD_EGRESO), 0)" &
                " FROM ASIENTOS_STOCK_ITEMS" &
                " WHERE REGISTRO_CUIT = @REGISTRO_CUIT" &
                " AND CODIGO = @CODIGO"

        Using oConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConnection.Open()

            Using oRecord As New SqlClient.SqlCommand(s_sql, oConnection)
                oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oRecord.Parameters.AddWithValue("@CODIGO", codigo)
                Return CDec(oRecord.ExecuteScalar)
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Stock of a code in one warehouse, optionally narrowed by lote and supplier; unlike
    ''' EXISTE_NUMERO_LOTE, it counts exits as well as incoming lines.
    ''' </summary>
    Public Shared Function CALCULAR_STOCK(ByVal codigo As String _
                                        , ByVal numero_almacen As Short _
                                        , ByVal numero_lote As String _
                                        , ByVal numero_proveedor As Integer) As Decimal

        ' Same markers as EXISTE_NUMERO_LOTE: an empty or Nothing lote drops the lote filter, and
        ' Integer.MinValue drops the supplier filter. The mixed-case "And" works because SQL
        ' keywords ignore case.
        Dim s_where As String = "REGISTRO_CUIT = @REGISTRO_CUIT" &
            " And CODIGO = @CODIGO" &
            " And NUMERO_ALMACEN = @NUMERO_ALMACEN"

        If numero_lote <> "" Then
            s_where += " And NUMERO_LOTE = @NUMERO_LOTE"
        End If

        If numero_proveedor <> Integer.MinValue Then
            s_where += " AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR"
        End If

        Using oConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConnection.Open()

            ' Example: ingresos of 5 and 2 in lote "L1" and an egreso of 4 in lote "L2" of the
            ' same warehouse give 7 for lote "L1" and 3 for lote "".
            Using oRecord As New SqlClient.SqlCommand("SELECT ISNULL(SUM(CANTIDAD_INGRESO - CANTIDAD_EGRESO), 0) FROM ASIENTOS_STOCK_ITEMS WHERE " & s_where, oConnection)
                oRecord.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                oRecord.Parameters.AddWithValue("@CODIGO", codigo)
                oRecord.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                If numero_lote <> "" Then
                    oRecord.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
                End If
                If numero_proveedor <> Integer.MinValue Then
                    oRecord.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                End If
                Return CDec(oRecord.ExecuteScalar)
            End Using

        End Using

    End Function

End Class
