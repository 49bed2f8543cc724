' Reads and writes per-list sale prices of items in TABLA_ITEMS_VENTA_PRECIOS, where each row is
' keyed by REGISTRO_CUIT, item CODIGO and CODIGO_LISTA_PRECIOS. INSERT, UPDATE and
' UPDATE_PRECIO_VENTA run inside a caller's transaction. After the row is written, each of them
' stamps the item's modification date and then calls UPDATE_CASCADA_PRECIOS_BULTOS, which reprices
' the bundles that contain the item. Repricing a bundle goes back through UPDATE_PRECIO_VENTA, so
' a change climbs through nested bundles within the same transaction. Two automatic paths set
' prices from the item cost: ACTUALIZA_PRECIO_VENTA_DESATENDIDO after a purchase invoice, and
' RECALCULO_DESATENDIDO_PRECIOS_VENTA from per-list percentages. Most plain lookups open their own
' connection and only see committed data.
Imports System.Data.SqlClient

Public Class oTABLA_ITEMS_VENTA_PRECIOS

    ''' <summary>
    ''' The query yields one row per item per price list, because TABLA_LISTAS_PRECIOS is joined
    ''' only on REGISTRO_CUIT: an item under a CUIT with three lists gives three rows. Every
    ''' price-derived column is a correlated subquery on TABLA_ITEMS_VENTA_PRECIOS for that item and
    ''' that list. When a list has no price row for the item, PRECIO_NETO, PRECIO_FINAL and
    ''' PRECIO_FINAL_CF come out as 0, while MARGEN_PRECIO, IMPORTE_IVA and FECHA_PRECIO come out
    ''' NULL. numero_almacen is written into the text as a number.
    ''' </summary>
    Public Shared ReadOnly Property SQL(ByVal numero_almacen As Integer) As String 'Cadena de texto para hacer un Select
        Get
            ' MARGEN_PRECIO is (PRECIO - PRECIO_COSTO) / PRECIO_COSTO * 100 and is NULL when the
            ' cost is 0; for cost 80 and price 100 it is 25. PRECIO_FINAL rounds PRECIO * (1 +
            ' IVA%/100 + internal%/100) plus the fixed, ICLYGN and TH amounts to DECIMALES_PRECIO
            ' places: price 100 at 21% with no other taxes gives 121. PRECIO_FINAL_CF uses the _CF
            ' rate. STOCK_ACTIVADO is 1 when the warehouse row exists. STOCK_CALCULADO sums
            ' ingresos minus egresos over entries with ANULADO = 0, filtered by mDB.REGISTRO_CUIT.
            Return "SELECT TABLA_ITEMS_VENTA.*, " &
                    "TABLA_ITEMS_VENTA.CODIGO + ' ' + " &
                    "TABLA_ITEMS_VENTA.DESCRIPCION + ' ' + " &
                    "TABLA_ITEMS_VENTA.DESCRIPCION_COMPLEMENTARIA + ' ' + " &
                    "TABLA_ITEMS_VENTA.DESCRIPCION_TIQUE + ' ' + " &
                    "TABLA_ITEMS_VENTA.MARCA + ' ' + " &
                    "TABLA_ITEMS_VENTA.DESCRIPCION_TIQUE + ' ' + " &
                    "TABLA_FAMILIAS_ITEMS.DESCRIPCION + ' ' + " &
                    "TABLA_ITEMS_VENTA.CODIGO_BARRAS AS TEXTO_BUSCAR, " &
                    "TABLA_LISTAS_PRECIOS.CODIGO AS CODIGO_LISTA_PRECIOS, " &
                    "TABLA_FAMILIAS_ITEMS.DESCRIPCION AS DESCRIPCION_FAMILIA, " &
                    "TIPOS_PORCENTAJE_IVA.DESCRIPCION AS DESCRIPCION_TIPO_PORCENTAJE_IVA, " &
                    "TIPOS_PORCENTAJE_IVA_CF.DESCRIPCION AS DESCRIPCION_TIPO_PORCENTAJE_IVA_CF, " &
                    "TIPOS_CODIGO_BARRA.DESCRIPCION AS DESCRIPCION_TIPO_CODIGO_BARRA, " &
                    "TIPOS_IMPRESION_TIQUE_ITEM_VENTA.DESCRIPCION AS DESCRIPCION_TIPO_IMPRESION_TIQUE, " &
                    "TABLA_DEPARTAMENTOS_ITEMS.DESCRIPCION AS DESCRIPCION_DEPARTAMENTO, " &
                    "TABLA_ITEMS_VENTA.TIPO_PORCENTAJE_IVA, " &
                    "TABLA_ITEMS_VENTA.TIPO_PORCENTAJE_IVA_CF, " &
                    "TABLA_CUENTAS_COSTOS.CODIGO AS CODIGO_COSTO, " &
                    "(SELECT ISNULL(PORCENTAJE_DIFERENCIAL, 0)" &
                    "FROM TABLA_ITEMS_VENTA_PRECIOS " &
                    "WHERE TABLA_ITEMS_VENTA_PRECIOS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO) " &
                    "AS PORCENTAJE_DIFERENCIAL, " &
                    "(SELECT ISNULL(PORCENTAJE_UTILIDADES, 0) " &
                    "FROM TABLA_ITEMS_VENTA_PRECIOS " &
                    "WHERE TABLA_ITEMS_VENTA_PRECIOS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO) " &
                    "AS PORCENTAJE_UTILIDADES, " &
                    "ISNULL((SELECT PRECIO " &
                    "FROM TABLA_ITEMS_VENTA_PRECIOS " &
                    "WHERE TABLA_ITEMS_VENTA_PRECIOS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO), 0) " &
                    "AS PRECIO_NETO, " &
                    "(SELECT CASE " &
                    "WHEN TABLA_ITEMS_VENTA.PRECIO_COSTO <> 0 THEN (PRECIO - TABLA_ITEMS_VENTA.PRECIO_COSTO) / TABLA_ITEMS_VENTA.PRECIO_COSTO * 100 " &
                    "ELSE NULL " &
                    "END " &
                    "FROM TABLA_ITEMS_VENTA_PRECIOS " &
                    "WHERE TABLA_ITEMS_VENTA_PRECIOS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO) AS MARGEN_PRECIO, " &
                    "(SELECT ROUND(PRECIO * TIPOS_PORCENTAJE_IVA.PORCENTAJE / 100, 2) " &
                    "FROM TABLA_ITEMS_VENTA_PRECIOS " &
                    "INNER JOIN TIPOS_PORCENTAJE_IVA ON TIPOS_PORCENTAJE_IVA.TIPO = TABLA_ITEMS_VENTA.TIPO_PORCENTAJE_IVA " &
                    "WHERE REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO) AS IMPORTE_IVA, " &
                    "ISNULL((SELECT ROUND(PRECIO * (1 + TIPOS_PORCENTAJE_IVA.PORCENTAJE / 100 + PORCENTAJE_IMPUESTO_INTERNO / 100) + " &
                    "IMPUESTO_INTERNO_FIJO + " &
                    "IMPUESTO_ICLYGN + " &
                    "IMPUESTO_TH, " & mVariablesGlobales.DECIMALES_PRECIO & ") " &
                    "FROM TABLA_ITEMS_VENTA_PRECIOS " &
                    "INNER JOIN TIPOS_PORCENTAJE_IVA ON TIPOS_PORCENTAJE_IVA.TIPO = TABLA_ITEMS_VENTA.TIPO_PORCENTAJE_IVA " &
                    "WHERE REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO), 0) AS PRECIO_FINAL, " &
                    "ISNULL((SELECT ROUND(ISNULL(PRECIO, 0) * (1 + TIPOS_PORCENTAJE_IVA.PORCENTAJE / 100 + PORCENTAJE_IMPUESTO_INTERNO / 100) + " &
                    "IMPUESTO_INTERNO_FIJO + " &
                    "IMPUESTO_ICLYGN + " &
                    "IMPUESTO_TH, " & mVariablesGlobales.DECIMALES_PRECIO &
                    ") FROM TABLA_ITEMS_VENTA_PRECIOS " &
                    "INNER JOIN TIPOS_PORCENTAJE_IVA ON TIPOS_PORCENTAJE_IVA.TIPO = TABLA_ITEMS_VENTA.TIPO_PORCENTAJE_IVA_CF " &
                    "WHERE REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT And " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO And " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO), 0) AS PRECIO_FINAL_CF, " &
                    "(SELECT FECHA " &
                    "FROM TABLA_ITEMS_VENTA_PRECIOS " &
                    "WHERE TABLA_ITEMS_VENTA_PRECIOS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT And " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO And " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO) AS FECHA_PRECIO, " &
                    "(SELECT TIPOS_ACTUALIZACION_PRECIOS_VENTA.DESCRIPCION " &
                    "FROM TABLA_ITEMS_VENTA_PRECIOS " &
                    "LEFT JOIN TIPOS_ACTUALIZACION_PRECIOS_VENTA ON TIPOS_ACTUALIZACION_PRECIOS_VENTA.TIPO = TABLA_ITEMS_VENTA_PRECIOS.TIPO_ACTUALIZACION_PRECIO " &
                    "WHERE REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT And " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO And " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO) AS DESCRIPCIN_TIPO_ACTUALIZACION_PRECIO, " &
                    "(SELECT CASE WHEN COUNT(*) > 0 " &
                    "THEN 1 " &
                    "ELSE 0 " &
                    "END " &
                    "FROM TABLA_ITEMS_VENTA_ALMACENES " &
                    "WHERE TABLA_ITEMS_VENTA_ALMACENES.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_ITEMS_VENTA_ALMACENES.CODIGO = TABLA_ITEMS_VENTA.CODIGO AND " &
                    "TABLA_ITEMS_VENTA_ALMACENES.NUMERO_ALMACEN = " & numero_almacen & ") AS STOCK_ACTIVADO, " &
                    "ISNULL((SELECT STOCK_MINIMO FROM TABLA_ITEMS_VENTA_ALMACENES " &
                    "WHERE TABLA_ITEMS_VENTA_ALMACENES.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_ITEMS_VENTA_ALMACENES.CODIGO = TABLA_ITEMS_VENTA.CODIGO And " &
                    "TABLA_ITEMS_VENTA_ALMACENES.NUMERO_ALMACEN = " & numero_almacen & "), 0) AS STOCK_MINIMO, " &
                    "ISNULL((SELECT SUM(CANTIDAD_INGRESO-CANTIDAD_EGRESO) FROM ASIENTOS_STOCK_ITEMS " &
                    "INNER JOIN ASIENTOS_STOCK ON ASIENTOS_STOCK.REGISTRO_CUIT = ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT AND " &
                    "ASIENTOS_STOCK.NUMERO_LOCAL = ASIENTOS_STOCK_ITEMS.NUMERO_LOCAL AND " &
                    "ASIENTOS_STOCK.REGISTRO = ASIENTOS_STOCK_ITEMS.REGISTRO " &
                    "WHERE ASIENTOS_STOCK.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND " &
                    "ASIENTOS_STOCK.ANULADO = 0 And " &
                    "ASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = " & numero_almacen & " AND " &
                    "ASIENTOS_STOCK_ITEMS.CODIGO = TABLA_ITEMS_VENTA.CODIGO), 0) AS STOCK_CALCULADO " &
                    "FROM TABLA_ITEMS_VENTA " &
                    "INNER JOIN TABLA_LISTAS_PRECIOS ON TABLA_LISTAS_PRECIOS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT " &
                    "LEFT JOIN TABLA_DEPARTAMENTOS_ITEMS ON TABLA_DEPARTAMENTOS_ITEMS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_DEPARTAMENTOS_ITEMS.CODIGO = TABLA_ITEMS_VENTA.CODIGO_DEPARTAMENTO " &
                    "LEFT JOIN TABLA_ITEMS_VENTA_PRECIOS ON TABLA_ITEMS_VENTA_PRECIOS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO = TABLA_ITEMS_VENTA.CODIGO AND " &
                    "TABLA_ITEMS_VENTA_PRECIOS.CODIGO_LISTA_PRECIOS = TABLA_LISTAS_PRECIOS.CODIGO " &
                    "LEFT JOIN TABLA_CUENTAS_COSTOS ON TABLA_CUENTAS_COSTOS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND " &
                    "TABLA_CUENTAS_COSTOS.REGISTRO = TABLA_ITEMS_VENTA.REGISTRO_CUENTA_COSTO " &
                    "LEFT JOIN TIPOS_PORCENTAJE_IVA ON TIPOS_PORCENTAJE_IVA.TIPO = TABLA_ITEMS_VENTA.TIPO_PORCENTAJE_IVA " &
                    "LEFT JOIN TIPOS_PORCENTAJE_IVA AS TIPOS_PORCENTAJE_IVA_CF ON TIPOS_PORCENTAJE_IVA_CF.TIPO = TABLA_ITEMS_VENTA.TIPO_PORCENTAJE_IVA_CF " &
                    "LEFT JOIN TIPOS_CODIGO_BARRA ON TIPOS_CODIGO_BARRA.TIPO = TABLA_ITEMS_VENTA.TIPO_CODIGO_BARRA " &
                    "LEFT JOIN TABLA_FAMILIAS_ITEMS ON TABLA_FAMILIAS_ITEMS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT And " &
                    "TABLA_FAMILIAS_ITEMS.CODIGO = TABLA_ITEMS_VENTA.CODIGO_FAMILIA " &
                    "LEFT JOIN TIPOS_IMPRESION_TIQUE_ITEM_VENTA ON TIPOS_IMPRESION_TIQUE_ITEM_VENTA.TIPO = TABLA_ITEMS_VENTA.TIPO_IMPRESION_TIQUE"

        End Get
    End Property

    ''' <summary>
    ''' The composite primary key allows exactly one price row per CUIT, item and list, so a second
    ''' INSERT with the same three values fails. PRECIO is required, while FECHA, the update type
    ''' and both percentages may be NULL.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlTransaction)

        Dim sql As String

        sql = "CREATE TABLE TABLA_ITEMS_VENTA_PRECIOS " &
            "(REGISTRO_CUIT INTEGER Not NULL, " &
            "CODIGO NVARCHAR(12) Not NULL, " &
            "CODIGO_LISTA_PRECIOS INT Not NULL, " &
            "PRECIO MONEY Not NULL, " &
            "FECHA DATETIME, " &
            "TIPO_ACTUALIZACION_PRECIO TINYINT, " &
            "PORCENTAJE_UTILIDADES REAL, " &
            "PORCENTAJE_DIFERENCIAL REAL, " &
            "CONSTRAINT PK_TABLA_ITEMS_VENTA_PRECIOS PRIMARY KEY (REGISTRO_CUIT, CODIGO, CODIGO_LISTA_PRECIOS))"

        ' The DDL runs on the caller's transaction, so in SQL Server a rollback of that
        ' transaction also drops the new table.
        Using comando As New SqlClient.SqlCommand(sql, trs.Connection, trs)

            comando.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Writes a new price row, then marks the item as modified and reprices the bundles that
    ''' contain it, all within trs. The key must not already exist (see CREATE). Decimal.MinValue
    ''' for precio and Nothing for fecha act as "no value" markers and are sent as NULL.
    ''' </summary>
    Public Shared Sub INSERT(ByVal trs As SqlTransaction, ByVal codigo As String, ByVal codigo_lista_precios As Integer, ByVal precio As Decimal, ByVal fecha As Date, ByVal tipo_actualizacion_precio As mTiposGeneral.TiposActualizacionPrecioVentaENUM, ByVal porcentaje_utilidades As Single, ByVal porcentaje_diferencial As Single)

        Using comando As New SqlClient.SqlCommand("INSERT INTO TABLA_ITEMS_VENTA_PRECIOS" &
                                                   " (REGISTRO_CUIT, CODIGO, CODIGO_LISTA_PRECIOS, PRECIO, FECHA, TIPO_ACTUALIZACION_PRECIO, PORCENTAJE_UTILIDADES, PORCENTAJE_DIFERENCIAL)" &
                                                   " VALUES (@REGISTRO_CUIT, @CODIGO, @CODIGO_LISTA_PRECIOS, @PRECIO, @FECHA, @TIPO_ACTUALIZACION_PRECIO, @PORCENTAJE_UTILIDADES, @PORCENTAJE_DIFERENCIAL)", trs.Connection, trs)

            ' The unqualified REGISTRO_CUIT in scope is the CUIT part of the key.
            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            comando.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)

            ' Decimal.MinValue is the caller's marker for a missing price and is sent to the
            ' database as NULL.
            If precio <> Decimal.MinValue Then
                comando.Parameters.AddWithValue("@PRECIO", precio)
            Else
                comando.Parameters.AddWithValue("@PRECIO", DBNull.Value)
            End If

            ' A Nothing date is Date.MinValue (year 1). It is sent as NULL, which also keeps out a
            ' value that SQL DATETIME cannot hold.
            If fecha <> Nothing Then
                comando.Parameters.AddWithValue("@FECHA", fecha)
            Else
                comando.Parameters.AddWithValue("@FECHA", DBNull.Value)
            End If

            comando.Parameters.AddWithValue("@TIPO_ACTUALIZACION_PRECIO", tipo_actualizacion_precio)
            ' Both percentages are Single values, which match the REAL columns.
            comando.Parameters.AddWithValue("@PORCENTAJE_UTILIDADES", porcentaje_utilidades)
            comando.Parameters.AddWithValue("@PORCENTAJE_DIFERENCIAL", porcentaje_diferencial)

            comando.ExecuteNonQuery()

        End Using

        ' The item's modification date is set in the same transaction, so it commits or rolls back
        ' together with the price.
        oTABLA_ITEMS_VENTA.UPDATE_F_MODI(trs, codigo, Date.Now)

        ' This must come after the write, because the cascade reads this item's new price through
        ' trs to rebuild each bundle's total.
        UPDATE_CASCADA_PRECIOS_BULTOS(trs, codigo, codigo_lista_precios)

    End Sub

    ''' <summary>
    ''' Overwrites every price field of an existing row, using the same NULL markers as INSERT. If
    ''' no row matches the key, zero rows change and no error is raised, yet the modification date
    ''' and the cascade still run.
    ''' </summary>
    Public Shared Sub UPDATE(ByVal trs As SqlTransaction, ByVal codigo As String, ByVal codigo_lista_precios As Integer, ByVal precio As Decimal, ByVal fecha As Date, ByVal tipo_actualizacion_precio As mTiposGeneral.TiposActualizacionPrecioVentaENUM, ByVal porcentaje_utilidades As Single, ByVal porcentaje_diferencial As Single)

        Using comando As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA_PRECIOS SET PRECIO = @PRECIO, FECHA = @FECHA, TIPO_ACTUALIZACION_PRECIO = @TIPO_ACTUALIZACION_PRECIO, PORCENTAJE_UTILIDADES = @PORCENTAJE_UTILIDADES, PORCENTAJE_DIFERENCIAL = @PORCENTAJE_DIFERENCIAL WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO And CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            comando.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)

            If precio <> Decimal.MinValue Then
                comando.Parameters.AddWithValue("@PRECIO", precio)
            Else
                comando.Parameters.AddWithValue("@PRECIO", DBNull.Value)
            End If

            If fecha <> Nothing Then
                comando.Parameters.AddWithValue("@FECHA", fecha)
            Else
                comando.Parameters.AddWithValue("@FECHA", DBNull.Value)
            End If

            comando.Parameters.AddWithValue("@TIPO_ACTUALIZACION_PRECIO", tipo_actualizacion_precio)
            comando.Parameters.AddWithValue("@PORCENTAJE_UTILIDADES", porcentaje_utilidades)
            comando.Parameters.AddWithValue("@PORCENTAJE_DIFERENCIAL", porcentaje_diferencial)

            comando.ExecuteNonQuery()

        End Using

        oTABLA_ITEMS_VENTA.UPDATE_F_MODI(trs, codigo, Date.Now)

        UPDATE_CASCADA_PRECIOS_BULTOS(trs, codigo, codigo_lista_precios)

    End Sub

    ''' <summary>
    ''' Changes only PRECIO and FECHA and keeps the row's update type and percentages. Both
    ''' automatic repricing paths and the bundle cascade use it. precio_neto is sent as given, with
    ''' no Decimal.MinValue check.
    ''' </summary>
    Public Shared Sub UPDATE_PRECIO_VENTA(ByVal trs As SqlTransaction, ByVal codigo As String, ByVal codigo_lista_precios As Integer, ByVal precio_neto As Decimal, ByVal fecha As Date)

        Using comando As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA_PRECIOS " &
                                                  "SET PRECIO = @PRECIO, " &
                                                  "FECHA = @FECHA " &
                                                  "WHERE REGISTRO_CUIT = @REGISTRO_CUIT And " &
                                                  "CODIGO = @CODIGO And " &
                                                  "CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@CODIGO", codigo)
            comando.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
            comando.Parameters.AddWithValue("@PRECIO", precio_neto)

            If fecha <> Nothing Then
                comando.Parameters.AddWithValue("@FECHA", fecha)
            Else
                comando.Parameters.AddWithValue("@FECHA", DBNull.Value)
            End If

            comando.ExecuteNonQuery()

        End Using

        oTABLA_ITEMS_VENTA.UPDATE_F_MODI(trs, codigo, Date.Now)

        ' The cascade calls back into this method for each bundle it reprices, so one change
        ' propagates through bundles of bundles.
        UPDATE_CASCADA_PRECIOS_BULTOS(trs, codigo, codigo_lista_precios)

    End Sub

    ''' <summary>
    ''' Deletes outside any transaction on its own auto-committed connection, filtered by
    ''' mDB.REGISTRO_CUIT. Neither the item modification date nor the bundle prices are touched.
    ''' </summary>
    Public Shared Sub DELETE(ByVal codigo_item As String, ByVal codigo_lista_precios As Integer)

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmm As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO And CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", cnn)

                cmm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmm.Parameters.AddWithValue("@CODIGO", codigo_item)
                cmm.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
                cmm.ExecuteNonQuery()

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Same delete as the overload above, but on the caller's transaction and with the unqualified
    ''' REGISTRO_CUIT. It also triggers no cascade.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlTransaction, ByVal codigo_item As String, ByVal codigo_lista_precio As Integer)

        Using comando As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO And CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", trs.Connection, trs)
            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@CODIGO", codigo_item)
            comando.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precio)
            comando.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Because the three filter columns form the primary key, the count is only ever 0 or 1. This
    ''' overload opens its own connection, so rows still uncommitted in another transaction are not
    ''' seen.
    ''' </summary>
    Public Shared Function EXISTE(ByVal codigo_item As String, ByVal codigo_lista_precio As Integer) As Boolean

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO And CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", cnn)
                cmm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmm.Parameters.AddWithValue("@CODIGO", codigo_item)
                cmm.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precio)
                ' COUNT(*) always returns one row, so ExecuteScalar never yields Nothing here.
                If CInt(cmm.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Runs the query through trs, so a row inserted earlier in the same open transaction counts as
    ''' existing.
    ''' </summary>
    Public Shared Function EXISTE(ByVal trs As SqlTransaction, ByVal codigo_item As String, ByVal codigo_lista_precio As Integer) As Boolean

        Using comando As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO And CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", trs.Connection, trs)
            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@CODIGO", codigo_item)
            comando.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precio)
            If CInt(comando.ExecuteScalar) > 0 Then
                Return True
            Else
                Return False
            End If
        End Using

    End Function

    ''' <summary>
    ''' Returns 0 both when PRECIO is NULL, via ISNULL, and when no row exists. In the second case
    ''' ExecuteScalar returns Nothing, and CDec(Nothing) is 0 in Visual Basic.
    ''' </summary>
    Public Shared Function SELECT_PRECIO(ByVal codigo As String, ByVal codigo_lista_precios As Integer) As Decimal

        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT ISNULL(PRECIO, 0) FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT And CODIGO = @CODIGO And CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", cnn)
                cmm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmm.Parameters.AddWithValue("@CODIGO", codigo)
                cmm.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
                Return CDec(cmm.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Returns Nothing (Date.MinValue) both for a missing row and for a NULL FECHA, so callers
    ''' cannot tell the two apart. Only the item code is a parameter; the CUIT and list code are
    ''' written into the text as numbers.
    ''' </summary>
    Public Shared Function SELECT_FECHA_PRECIO(ByVal codigo As String, ByVal codigo_lista_precios As Integer) As Date

        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT FECHA FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " And CODIGO = @CODIGO AND CODIGO_LISTA_PRECIOS = " & codigo_lista_precios, cnn)
                cmm.Parameters.AddWithValue("@CODIGO", codigo)
                Dim dtr As SqlDataReader = cmm.ExecuteReader
                ' At most one row can match because the filter covers the whole primary key.
                If dtr.Read Then
                    If dtr("FECHA") IsNot DBNull.Value Then
                        SELECT_FECHA_PRECIO = CDate(dtr("FECHA"))
                    Else
                        SELECT_FECHA_PRECIO = Nothing
                    End If
                Else
                    SELECT_FECHA_PRECIO = Nothing
                End If
                dtr.Close()
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Counts how many items have a price row in the given list for mDB.REGISTRO_CUIT. The list
    ''' code is concatenated as a number.
    ''' </summary>
    Public Shared Function SELECT_COUNT_LISTA(ByVal codigo_lista_precios As Integer) As Long

        Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO_LISTA_PRECIOS = " & codigo_lista_precios, cnn)
                Return CLng(cmm.ExecuteScalar)
            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reprices items sold in Desatendido mode from the cost recorded on them after a purchase
    ''' invoice. Invoice lines of the item-sale concept are handled in RENGLON order. An item
    ''' qualifies when it is flagged ITEM_VENTA, its purchase update type is Desatendido, and the
    ''' invoice is not older than the item's FECHA_COSTO. In that case each of its Desatendido list
    ''' rows is recomputed and written through UPDATE_PRECIO_VENTA. Everything runs in one
    ''' transaction that is committed only at the end.
    ''' </summary>
    Public Shared Sub ACTUALIZA_PRECIO_VENTA_DESATENDIDO(ByVal registro_compras_facturas As Integer)

        Dim dt_compra As New DataTable

        ' The invoice date is read once and compared against each item's last cost date further
        ' down.
        Dim fecha_compra As Date = oCOMPRAS_FACTURAS.SELECT_FECHA(registro_compras_facturas)

        ' The invoice lines are loaded on a separate connection before the transaction starts, so
        ' they reflect only committed data.
        Using da_compra As New SqlClient.SqlDataAdapter("SELECT * FROM COMPRAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro_compras_facturas & " ORDER BY RENGLON", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            da_compra.Fill(dt_compra)
        End Using

        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Dim transaccion As SqlClient.SqlTransaction = cnn.BeginTransaction

            For Each dr As DataRow In dt_compra.Rows

                ' Lines of other concept types do not refer to sale items and are skipped.
                If CByte(dr("TIPO_CONCEPTO")) = mTiposGeneral.TiposConceptoCompraENUM.ItemVenta Then

                    Using cmm As New SqlClient.SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", transaccion.Connection, transaccion)
                        cmm.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        cmm.Parameters.AddWithValue("@CODIGO", dr("CODIGO").ToString)
                        Dim dtr As SqlDataReader = cmm.ExecuteReader
                        dtr.Read()

                        ' VB's And evaluates both operands, so ITEM_VENTA and
                        ' TIPO_ACTUALIZACION_PRECIO_COMPRA are both converted for every item read.
                        If CBool(dtr("ITEM_VENTA")) And CByte(dtr("TIPO_ACTUALIZACION_PRECIO_COMPRA")) = mTiposGeneral.TiposActualizacionPrecioCompraENUM.Desatendido Then

                            Dim fecha_ultimo_costo As Date
                            ' When FECHA_COSTO is NULL, the value becomes Date.MinValue, so the
                            ' date test below passes for any invoice and an item that was never
                            ' costed is always repriced.
                            If dtr("FECHA_COSTO") IsNot DBNull.Value Then
                                fecha_ultimo_costo = CDate(dtr("FECHA_COSTO"))
                            Else
                                fecha_ultimo_costo = Nothing
                            End If
                            ' The tax rate and the tax amounts come from the item row as it is at
                            ' this moment and feed both CALCULA_PRECIO_FINAL and
                            ' CALCULA_PRECIO_NETO below.
                            Dim porcentaje_iva_compra As Decimal = oTIPOS_PORCENTAJE_IVA.SELECT_PORCENTAJE(CType(CByte(dtr("TIPO_PORCENTAJE_IVA")), mTiposGeneral.TiposPorcentajeIvaENUM))
                            Dim porcentaje_impuesto_interno_compra As Decimal = CDec(dtr("PORCENTAJE_IMPUESTO_INTERNO"))
                            Dim impuesto_interno_fijo_compra As Decimal = CDec(dtr("IMPUESTO_INTERNO_FIJO"))
                            Dim impuesto_iglyn_compra As Decimal = CDec(dtr("IMPUESTO_ICLYGN"))
                            Dim impuesto_th_compra As Decimal = CDec(dtr("IMPUESTO_TH"))

                            ' An invoice dated before the item's FECHA_COSTO leaves its prices
                            ' alone. For example, an invoice two days older than the recorded cost
                            ' date reprices nothing, while one on the same day does.
                            If fecha_compra >= fecha_ultimo_costo Then

                                Dim dt_precios As New DataTable
                                ' Loads every list row of the item at once, reading through the
                                ' open transaction so that changes made earlier in this run are
                                ' visible.
                                Using da_precios_venta As New SqlClient.SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND CODIGO = @CODIGO", transaccion.Connection)
                                    da_precios_venta.SelectCommand.Transaction = transaccion
                                    da_precios_venta.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                                    da_precios_venta.SelectCommand.Parameters.AddWithValue("@CODIGO", dr("CODIGO").ToString)
                                    da_precios_venta.Fill(dt_precios)
                                End Using

                                ' The base is the item's stored PRECIO_COSTO, not the price on the
                                ' invoice line.
                                Dim costo As Decimal = CDec(dtr("PRECIO_COSTO"))

                                For Each dr_precios As DataRow In dt_precios.Rows

                                    Dim tipo_actualizacion_precio_venta As mTiposGeneral.TiposActualizacionPrecioVentaENUM = CType(CByte(dr_precios("TIPO_ACTUALIZACION_PRECIO")), mTiposGeneral.TiposActualizacionPrecioVentaENUM)

                                    ' Rows set to any other update type keep their price in this
                                    ' run.
                                    If tipo_actualizacion_precio_venta = mTiposGeneral.TiposActualizacionPrecioVentaENUM.Desatendido Then

                                        Dim porcentaje_utilidades_precio_venta As Single = CDec(dr_precios("PORCENTAJE_UTILIDADES"))
                                        Dim porcentaje_diferencial_precio_venta As Single = CDec(dr_precios("PORCENTAJE_DIFERENCIAL"))

                                        ' Margin and differential compound: a cost of 100 with 30%
                                        ' utilidades and 10% diferencial gives 100 * 1.30 * 1.10 =
                                        ' 143, rounded to DECIMALES_PRECIO places.
                                        Dim precio_nuevo As Decimal = mDB.Redondeo(costo * (1 + CDec(porcentaje_utilidades_precio_venta) / 100) * (1 + CDec(porcentaje_diferencial_precio_venta) / 100), mVariablesGlobales.DECIMALES_PRECIO)

                                        ' The final price is rounded to the per-CUIT Desatendido
                                        ' decimals, and the net is then derived back from that
                                        ' rounded final price.
                                        Dim precio_final As Decimal = mDB.Redondeo(mDB.CALCULA_PRECIO_FINAL(precio_nuevo, porcentaje_iva_compra, porcentaje_impuesto_interno_compra, impuesto_interno_fijo_compra, impuesto_iglyn_compra, impuesto_th_compra), oTABLA_CUITS.SELECT_DECIMALES_PRECIO_VENTA_DESATENDIDO(mDB.REGISTRO_CUIT))
                                        Dim precio_neto As Decimal = mDB.CALCULA_PRECIO_NETO(precio_final, porcentaje_iva_compra, porcentaje_impuesto_interno_compra, impuesto_interno_fijo_compra, impuesto_iglyn_compra, impuesto_th_compra)

                                        ' The log line formats the net to two decimals whatever
                                        ' DECIMALES_PRECIO is, and it is appended before the
                                        ' update runs.
                                        LOG_STRING_BUILDER_GT.AppendLine("Se actualizó el precio de venta del Item código " & dr("CODIGO").ToString & " a $ " & Format(precio_neto, "#,###,##0.00") & " en la lista de precios " & dr_precios("CODIGO_LISTA_PRECIOS").ToString & vbCrLf)

                                        ' Because UPDATE_PRECIO_VENTA is used, the item
                                        ' modification date and the bundle cascade also happen
                                        ' inside this same transaction.
                                        UPDATE_PRECIO_VENTA(transaccion, dr("CODIGO").ToString, CInt(dr_precios("CODIGO_LISTA_PRECIOS")), mDB.Redondeo(precio_neto, mVariablesGlobales.DECIMALES_PRECIO), Date.Now)

                                    End If

                                Next

                            End If

                        End If

                        ' The reader must be closed before the next line's ExecuteReader on the
                        ' same connection.
                        dtr.Close()

                    End Using

                End If

            Next

            ' Commit happens only after every line has been processed. An exception before this
            ' point leaves the transaction uncommitted, and disposing the connection rolls back
            ' every price from this invoice.
            transaccion.Commit()

        End Using

    End Sub

    ''' <summary>
    ''' Renames the item in all of its list rows with one statement within trs. It does not change
    ''' the modification date, the bundle definitions, or trigger a cascade.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)

        Using comando As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA_PRECIOS SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)

            comando.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            comando.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            comando.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            comando.ExecuteNonQuery()

        End Using

    End Sub

    ''' <summary>
    ''' Uses its own connection. If no row exists, ExecuteScalar returns Nothing and CByte(Nothing)
    ''' is 0, so the enum member with value 0 is returned.
    ''' </summary>
    Public Shared Function SELECT_TIPO_ACTUALIZACION_PRECIO_VENTA(ByVal codigo As String, ByVal codigo_lista_precios As Integer) As mTiposGeneral.TiposActualizacionPrecioVentaENUM

        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmm As New SqlClient.SqlCommand("SELECT TIPO_ACTUALIZACION_PRECIO FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", cnn)

                cmm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmm.Parameters.AddWithValue("@CODIGO", codigo)
                cmm.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
                Return CType(CByte(cmm.ExecuteScalar), mTiposGeneral.TiposActualizacionPrecioVentaENUM)

            End Using

        End Using

    End Function

    ''' <summary>
    ''' Rebuilds, in the given list, the price of every bundle that lists codigo as a
    ''' CODIGO_ELEMENTO and is in Desatendido mode. The bundle's price is the sum over its elements
    ''' of CANTIDAD * element net price * PORCENTAJE_PRECIO / 100. For example, 6 units at 10 with
    ''' 90% plus 1 unit at 5 with 100% gives 54 + 5 = 59.
    ''' </summary>
    Public Shared Sub UPDATE_CASCADA_PRECIOS_BULTOS(ByVal trs As SqlTransaction, ByVal codigo As String, ByVal codigo_lista_precios As Integer)

        Dim dt_bultos_compone As New DataTable

        ' The adapter runs on trs, so the element prices it reads include the write that triggered
        ' this call.
        Using da As New SqlClient.SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_ELEMENTO = @CODIGO_ELEMENTO", trs.Connection)

            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@CODIGO_ELEMENTO", codigo)
            da.SelectCommand.Transaction = trs
            da.Fill(dt_bultos_compone)

            For Each dr As DataRow In dt_bultos_compone.Rows

                Dim codigo_item_origen As String = dr("CODIGO").ToString

                Dim tipo_actualizacion_precio_item_origen As mTiposGeneral.TiposActualizacionPrecioVentaENUM

                Using cmm As New SqlClient.SqlCommand("SELECT TIPO_ACTUALIZACION_PRECIO FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", trs.Connection, trs)

                    cmm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                    cmm.Parameters.AddWithValue("@CODIGO", codigo_item_origen)
                    cmm.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
                    ' Only the bundle's update type in this same list matters; other lists of the
                    ' bundle are left alone.
                    tipo_actualizacion_precio_item_origen = CType(CByte(cmm.ExecuteScalar), mTiposGeneral.TiposActualizacionPrecioVentaENUM)

                End Using

                ' Bundles in any other update type keep their stored price.
                If tipo_actualizacion_precio_item_origen = mTiposGeneral.TiposActualizacionPrecioVentaENUM.Desatendido Then

                    ' The total starts at 0 for each bundle, so a bundle with no element rows
                    ' would be saved with price 0.
                    Dim precio_bulto As Decimal = 0

                    Dim dt_items As DataTable

                    Using da_items As New SqlClient.SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection)

                        da_items.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                        da_items.SelectCommand.Parameters.AddWithValue("@CODIGO", codigo_item_origen)
                        da_items.SelectCommand.Transaction = trs
                        dt_items = New DataTable
                        da_items.Fill(dt_items)

                        For Each dr_item As DataRow In dt_items.Rows

                            Dim codigo_elemento As String = dr_item("CODIGO_ELEMENTO").ToString

                            Dim porcentaje_precio As Decimal = CDec(dr_item("PORCENTAJE_PRECIO"))
                            Dim cantidad As Decimal = CDec(dr_item("CANTIDAD"))

                            Dim precio_neto As Decimal

                            Using cmm As New SqlClient.SqlCommand("SELECT ISNULL(PRECIO, 0) AS PRECIO FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", trs.Connection, trs)

                                cmm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                                cmm.Parameters.AddWithValue("@CODIGO", codigo_elemento)
                                cmm.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
                                ' An element with no price row in this list counts as 0, because
                                ' CDec(Nothing) is 0; a NULL price also counts as 0 through
                                ' ISNULL.
                                precio_neto = CDec(cmm.ExecuteScalar)

                            End Using

                            ' The sum is not rounded, so the bundle price may carry more decimals
                            ' than DECIMALES_PRECIO; the log shows up to four of them.
                            precio_bulto += cantidad * precio_neto * porcentaje_precio / 100

                        Next

                    End Using

                    LOG_STRING_BUILDER_GT.Append("Actualización en cascada..." & "Seactualizó el precio de venta del Item " & codigo_item_origen & " a $ " & Format(precio_bulto, "#,###,##0.00##") & " en la lista de precios " & codigo_lista_precios & vbCrLf & vbCrLf)

                    ' Going through UPDATE_PRECIO_VENTA also stamps the bundle's modification date
                    ' and cascades to any bundle that contains this bundle.
                    UPDATE_PRECIO_VENTA(trs, codigo_item_origen, codigo_lista_precios, precio_bulto, Date.Now)

                End If

            Next

        End Using

    End Sub

    ''' <summary>
    ''' Returns Single.MinValue when the item has no row in the list.
    ''' RECALCULO_DESATENDIDO_PRECIOS_VENTA relies on that marker to detect a missing row. The query
    ''' runs on its own connection.
    ''' </summary>
    Public Shared Function SELECT_PORCENTAJE_MARGEN(ByVal codigo As String, ByVal codigo_lista_precios As Integer) As Single

        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmm As New SqlClient.SqlCommand("SELECT PORCENTAJE_UTILIDADES FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", cnn)
                cmm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmm.Parameters.AddWithValue("@CODIGO", codigo)
                cmm.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
                Dim dtr As SqlDataReader = cmm.ExecuteReader
                If dtr.Read Then
                    SELECT_PORCENTAJE_MARGEN = CSng(dtr(0))
                Else
                    SELECT_PORCENTAJE_MARGEN = Single.MinValue
                End If
                dtr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Returns Single.MinValue when no row exists, matching SELECT_PORCENTAJE_MARGEN. It also uses
    ''' a separate connection, outside any transaction.
    ''' </summary>
    Public Shared Function SELECT_PORCENTAJE_DIFERENCIAL(ByVal codigo As String, ByVal codigo_lista_precios As Integer) As Single

        Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            cnn.Open()

            Using cmm As New SqlClient.SqlCommand("SELECT PORCENTAJE_DIFERENCIAL FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND CODIGO_LISTA_PRECIOS = @CODIGO_LISTA_PRECIOS", cnn)
                cmm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                cmm.Parameters.AddWithValue("@CODIGO", codigo)
                cmm.Parameters.AddWithValue("@CODIGO_LISTA_PRECIOS", codigo_lista_precios)
                Dim dtr As SqlDataReader = cmm.ExecuteReader
                If dtr.Read Then
                    SELECT_PORCENTAJE_DIFERENCIAL = CSng(dtr(0))
                Else
                    SELECT_PORCENTAJE_DIFERENCIAL = Single.MinValue
                End If
                dtr.Close()
            End Using

        End Using

    End Function

    ''' <summary>
    ''' Recomputes the net price of codigo in each list of dtListas from the item cost. Item-level
    ''' percentages take priority. Only when the item has no row in a list are both margin and
    ''' differential taken from that list's defaults, and the row is then inserted with them; a list
    ''' with no default margin is skipped.
    ''' </summary>
    Public Shared Sub RECALCULO_DESATENDIDO_PRECIOS_VENTA(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal dtListas As DataTable)

        ' Each row of dtListas must provide CODIGO, PORCENTAJE_MARGEN and PORCENTAJE_DIFERENCIAL.
        For Each drListas As DataRow In dtListas.Rows

            ' List codes must fit in a Short; a larger value makes CShort throw an
            ' OverflowException.
            Dim codigo_lista_precios As Short = CShort(drListas("CODIGO"))

            ' Both lookups open their own connection, so they do not see rows written earlier
            ' through trs in this call.
            Dim porcentaje_margen_lista As Single = SELECT_PORCENTAJE_MARGEN(codigo, codigo_lista_precios)
            Dim porcentaje_diferencial_lista As Single = SELECT_PORCENTAJE_DIFERENCIAL(codigo, codigo_lista_precios)
            ' Without a row in the list there is nothing to update, so the price is inserted below.
            Dim sin_fila As Boolean = porcentaje_margen_lista = Single.MinValue

            ' The item-level percentages replace the list defaults only as a pair. If the item's
            ' row exists, the list's defaults are ignored even when the item's margin is 0.
            If porcentaje_margen_lista = Single.MinValue Then
                ' When the list's default margin is NULL, both values stay at the marker and the
                ' list is skipped. Otherwise the default differential must also be non-NULL for
                ' CSng to succeed.
                If drListas("PORCENTAJE_MARGEN") IsNot DBNull.Value Then
                    porcentaje_margen_lista = CSng(drListas("PORCENTAJE_MARGEN"))
                    porcentaje_diferencial_lista = CSng(drListas("PORCENTAJE_DIFERENCIAL"))
                Else
                    porcentaje_margen_lista = Single.MinValue
                    porcentaje_diferencial_lista = Single.MinValue
                End If
            End If

            If porcentaje_margen_lista <> Single.MinValue Then

                Dim precio_costo As Decimal = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COSTO(codigo)
                ' With a cost of 100, a 30% margin and a 10% differential, this gives 143 before
                ' taxes, rounded to DECIMALES_PRECIO places.
                Dim precio_margen As Decimal = mDB.Redondeo(precio_costo * (1 + CDec(porcentaje_margen_lista) / 100) * (1 + CDec(porcentaje_diferencial_lista) / 100), mVariablesGlobales.DECIMALES_PRECIO)

                Dim porcentaje_iva As Decimal = oTIPOS_PORCENTAJE_IVA.SELECT_PORCENTAJE(oTABLA_ITEMS_VENTA.SELECT_TIPO_PORCENTAJE_IVA(codigo))
                Dim porcentaje_impuesto_interno As Decimal = oTABLA_ITEMS_VENTA.SELECT_PORCENTAJE_IMPUESTO_INTERNO(codigo)
                Dim impuesto_interno_fijo As Decimal = oTABLA_ITEMS_VENTA.SELECT_IMPUESTO_INTERNO_FIJO(codigo)
                Dim impuesto_iglyn As Decimal = oTABLA_ITEMS_VENTA.SELECT_IMPUESTO_ICLYGN(codigo)
                Dim impuesto_th As Decimal = oTABLA_ITEMS_VENTA.SELECT_IMPUESTO_TH(codigo)

                ' The rounding of the final price uses the per-CUIT Desatendido decimals, just as
                ' in ACTUALIZA_PRECIO_VENTA_DESATENDIDO.
                Dim precio_final As Decimal = mDB.Redondeo(mDB.CALCULA_PRECIO_FINAL(precio_margen, porcentaje_iva, porcentaje_impuesto_interno, impuesto_interno_fijo, impuesto_iglyn, impuesto_th), oTABLA_CUITS.SELECT_DECIMALES_PRECIO_VENTA_DESATENDIDO(mDB.REGISTRO_CUIT))
                precio_margen = mDB.Redondeo(mDB.CALCULA_PRECIO_NETO(precio_final, porcentaje_iva, porcentaje_impuesto_interno, impuesto_interno_fijo, impuesto_iglyn, impuesto_th), mVariablesGlobales.DECIMALES_PRECIO)

                ' The net stored is the one derived back from the rounded final price, as in the
                ' cost-driven update above.
                If sin_fila Then
                    ' The new row is saved as Desatendido with the percentages that were used. A
                    ' later run therefore finds the row and updates it instead of inserting a
                    ' duplicate key. INSERT also runs the bundle cascade.
                    INSERT(trs, codigo, codigo_lista_precios, precio_margen, Date.Now, mTiposGeneral.TiposActualizacionPrecioVentaENUM.Desatendido, porcentaje_margen_lista, porcentaje_diferencial_lista)
                Else
                    ' For an existing row, only the price and date change, whatever that row's
                    ' current update type is. Its stored percentages stay as they were.
                    UPDATE_PRECIO_VENTA(trs, codigo, codigo_lista_precios, precio_margen, Date.Now)
                End If

            End If

        Next

    End Sub

End Class
