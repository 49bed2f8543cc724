' Stores and reads cost-entry concept rows in the ASIENTOS_COSTOS_CONCEPTOS table on SQL Server:
' it creates the table, inserts rows with per-local sequential numbering, updates and deletes
' them, and looks up single columns. Each lookup and write filters by the shared REGISTRO_CUIT
' value, and a row is addressed by NUMERO_LOCAL plus REGISTRO. Writes run on the caller's
' SqlTransaction, so the caller owns commit and rollback, while each lookup opens a fresh
' connection of its own. The three CANTIDAD_DESTINADOS_* columns hold sums over
' ASIENTOS_COSTOS_DESTINOS that only UPDATE_CANTIDAD_DESTINADOS recomputes, and the SQL and
' SQL_PIVOT query texts derive EXCEDENTE from them.
Imports System.Data.SqlClient
Public Class oASIENTOS_COSTOS_CONCEPTOS

    ''' <summary>
    ''' Base listing query: one row per concept with the joined cost-account code and description
    ''' and the concept-type description. CLAVE_UNICA pads NUMERO_LOCAL to three digits and appends
    ''' REGISTRO unpadded, so local 7 with registro 42 gives '007' + '42' = '00742'. EXCEDENTE is
    ''' CANTIDAD minus the three destined totals, for example 10 - 3 - 2 - 1 = 4. The LEFT JOINs
    ''' keep concepts whose account or type has no match, with NULL descriptions. The text carries
    ''' no WHERE clause or REGISTRO_CUIT filter of its own.
    ''' </summary>
    Public Const SQL As String = "SELECT ASIENTOS_COSTOS_CONCEPTOS.*, RIGHT('000' + LTRIM(STR(ASIENTOS_COSTOS_CONCEPTOS.NUMERO_LOCAL)), 3) + LTRIM(STR(ASIENTOS_COSTOS_CONCEPTOS.REGISTRO)) AS CLAVE_UNICA, ASIENTOS_COSTOS_CONCEPTOS.CANTIDAD - ASIENTOS_COSTOS_CONCEPTOS.CANTIDAD_DESTINADOS_ORDENES_COMPRA - ASIENTOS_COSTOS_CONCEPTOS.CANTIDAD_DESTINADOS_MANUAL - ASIENTOS_COSTOS_CONCEPTOS.CANTIDAD_DESTINADOS_RESUMEN_VENTAS AS EXCEDENTE, TABLA_CUENTAS_COSTOS.CODIGO AS CODIGO_CUENTA_COSTO, TABLA_CUENTAS_COSTOS.DESCRIPCION AS DESCRIPCION_CUENTA_COSTO, TIPOS_CONCEPTO_COSTO.DESCRIPCION AS DESCRIPCION_TIPO_CONCEPTO FROM ASIENTOS_COSTOS_CONCEPTOS LEFT JOIN TABLA_CUENTAS_COSTOS ON TABLA_CUENTAS_COSTOS.REGISTRO_CUIT = ASIENTOS_COSTOS_CONCEPTOS.REGISTRO_CUIT AND TABLA_CUENTAS_COSTOS.REGISTRO = ASIENTOS_COSTOS_CONCEPTOS.REGISTRO_CUENTA_COSTO LEFT JOIN TIPOS_CONCEPTO_COSTO ON TIPOS_CONCEPTO_COSTO.TIPO = ASIENTOS_COSTOS_CONCEPTOS.TIPO_CONCEPTO"
    ''' <summary>
    ''' Pivot listing: the inner query joins each concept to its destination rows and their cost
    ''' centers, so a concept with three destinations appears three times, each carrying that
    ''' destination's CANTIDAD as PIVOTE. CANTIDAD_DESTINADO adds the three cached destined columns.
    ''' PIVOT sums PIVOTE per center label (center code, '_', description) and groups by every other
    ''' column, all of which belong to the concept, so each concept collapses back to one row. The
    ''' text stops after IN, so the bracketed list of center labels and the closing parentheses must
    ''' be appended before it can run.
    ''' </summary>
    Public Const SQL_PIVOT As String = "SELECT * FROM (SELECT RIGHT('000' + LTRIM(STR(ASIENTOS_COSTOS_CONCEPTOS.NUMERO_LOCAL)), 3) + LTRIM(STR(ASIENTOS_COSTOS_CONCEPTOS.REGISTRO)) AS CLAVE_UNICA, ASIENTOS_COSTOS_CONCEPTOS.*, CANTIDAD_DESTINADOS_ORDENES_COMPRA + CANTIDAD_DESTINADOS_MANUAL + CANTIDAD_DESTINADOS_RESUMEN_VENTAS AS CANTIDAD_DESTINADO, ASIENTOS_COSTOS_CONCEPTOS.CANTIDAD - ASIENTOS_COSTOS_CONCEPTOS.CANTIDAD_DESTINADOS_ORDENES_COMPRA - ASIENTOS_COSTOS_CONCEPTOS.CANTIDAD_DESTINADOS_MANUAL - ASIENTOS_COSTOS_CONCEPTOS.CANTIDAD_DESTINADOS_RESUMEN_VENTAS AS EXCEDENTE, TABLA_CUENTAS_COSTOS.CODIGO AS CODIGO_CUENTA_COSTO, TABLA_CUENTAS_COSTOS.DESCRIPCION AS DESCRIPCION_CUENTA_COSTO, TIPOS_CONCEPTO_COSTO.DESCRIPCION AS DESCRIPCION_TIPO_CONCEPTO, TABLA_CENTROS_COSTO.CODIGO + '_' + TABLA_CENTROS_COSTO.DESCRIPCION AS CODIGO_DESCRIPCION_CENTRO_COSTO, TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS.DESCRIPCION AS DESCRIPCION_TIPO_MOVIMIENTO, ASIENTOS_COSTOS_DESTINOS.CANTIDAD AS PIVOTE FROM ASIENTOS_COSTOS_CONCEPTOS LEFT JOIN ASIENTOS_COSTOS_DESTINOS ON ASIENTOS_COSTOS_DESTINOS.REGISTRO_CUIT = ASIENTOS_COSTOS_CONCEPTOS.REGISTRO_CUIT AND ASIENTOS_COSTOS_DESTINOS.NUMERO_LOCAL = ASIENTOS_COSTOS_CONCEPTOS.NUMERO_LOCAL AND ASIENTOS_COSTOS_DESTINOS.REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = ASIENTOS_COSTOS_CONCEPTOS.REGISTRO LEFT JOIN TABLA_CENTROS_COSTO ON TABLA_CENTROS_COSTO.REGISTRO_CUIT = ASIENTOS_COSTOS_DESTINOS.REGISTRO_CUIT AND TABLA_CENTROS_COSTO.REGISTRO = ASIENTOS_COSTOS_DESTINOS.REGISTRO_CENTRO_COSTO LEFT JOIN TABLA_CUENTAS_COSTOS ON TABLA_CUENTAS_COSTOS.REGISTRO_CUIT = ASIENTOS_COSTOS_CONCEPTOS.REGISTRO_CUIT AND TABLA_CUENTAS_COSTOS.REGISTRO = ASIENTOS_COSTOS_CONCEPTOS.REGISTRO_CUENTA_COSTO LEFT JOIN TIPOS_CONCEPTO_COSTO ON TIPOS_CONCEPTO_COSTO.TIPO = ASIENTOS_COSTOS_CONCEPTOS.TIPO_CONCEPTO LEFT JOIN TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS ON TIPOS_MOVIMIENTO_ASIENTOS_COSTOS_CONCEPTOS.TIPO = ASIENTOS_COSTOS_CONCEPTOS.TIPO_MOVIMIENTO ) AS P PIVOT (SUM(PIVOTE) FOR CODIGO_DESCRIPCION_CENTRO_COSTO IN "

    ''' <summary>
    ''' Creates the table within the caller's transaction. The composite key (REGISTRO_CUIT,
    ''' NUMERO_LOCAL, REGISTRO) is how every other method addresses a row, and it rejects a
    ''' duplicate REGISTRO if two inserts ever compute the same number.
    ''' </summary>
    Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
        ' CANTIDAD and the three destined columns are REAL while INSERT and UPDATE pass Decimal
        ' values, so stored quantities are single-precision; IMPORTE is MONEY.
        ' NUMERO1_COMPROBANTE, NUMERO2_COMPROBANTE and NUMERO_PROVEEDOR allow NULL, which the
        ' write methods use for the Int32.MinValue marker.
        Dim sqlSTR As String = "CREATE TABLE ASIENTOS_COSTOS_CONCEPTOS " & _
                               "(REGISTRO_CUIT INTEGER NOT NULL, " & _
                               "NUMERO_LOCAL TINYINT NOT NULL, " & _
                               "REGISTRO INTEGER NOT NULL, " & _
                               "TIPO_MOVIMIENTO TINYINT, " & _
                               "FECHA DATE, " & _
                               "LETRA_COMPROBANTE NVARCHAR(1), " & _
                               "NUMERO1_COMPROBANTE INT, " & _
                               "NUMERO2_COMPROBANTE INT, " & _
                               "DESCRIPCION_COMPROBANTE NVARCHAR(160), " & _
                               "NUMERO_PROVEEDOR INT, " & _
                               "NOMBRE_PROVEEDOR NVARCHAR(50), " & _
                               "REGISTRO_CUENTA_COSTO INT, " & _
                               "TIPO_CONCEPTO TINYINT, " & _
                               "CODIGO_CONCEPTO NVARCHAR(12), " & _
                               "DESCRIPCION_CONCEPTO NVARCHAR(255), " & _
                               "UNIDAD_MEDIDA NVARCHAR(30), " & _
                               "CANTIDAD REAL, " & _
                               "IMPORTE MONEY, " & _
                               "CANTIDAD_DESTINADOS_ORDENES_COMPRA REAL, " & _
                               "CANTIDAD_DESTINADOS_MANUAL REAL,  " & _
                               "CANTIDAD_DESTINADOS_RESUMEN_VENTAS REAL, " & _
                               "F_ALTA DATETIME, " & _
                               "F_MODI DATETIME, " & _
                               "USUARIO NVARCHAR(30), " & _
                               "FLAG_ARCHIVAR BIT, " & _
                               "NUMERO_TRANSMISION INT, " & _
                               "CONSTRAINT PK_ASIENTOS_COSTOS_CONCEPTOS PRIMARY KEY (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO))"
        ' The command is enlisted in trs on its connection, and SQL Server DDL is transactional,
        ' so a rollback of trs also removes the new table.
        Using SQLCommand As New SqlClient.SqlCommand(sqlSTR, trs.Connection, trs)
            SQLCommand.ExecuteNonQuery()
        End Using
        Using sqlcomm As New SqlClient.SqlCommand("CREATE INDEX IX_ASIENTOS_COSTOS_CONCEPTOS_REGISTRO_CUIT_REGISTRO_CUENTA_COSTO ON TABLA_CENTROS_COSTO (REGISTRO_CUIT ASC, REGISTRO_CUENTA_COSTO ASC)", trs.Connection, trs)
        End Using
        Using sqlcomm As New SqlClient.SqlCommand("CREATE INDEX IX_ASIENTOS_COSTOS_CONCEPTOS_REGISTRO_CUIT_FECHA ON ASIENTOS_COSTOS_CONCEPTOS (REGISTRO_CUIT ASC, FECHA ASC)", trs.Connection, trs)
        End Using
    End Sub

#Region "SELECT"

    ''' <summary>
    ''' Reads the movement type on a new connection, outside any transaction. ExecuteScalar returns
    ''' Nothing when no row matches and CByte(Nothing) is 0, so a missing row yields the enum value
    ''' 0 instead of an error; a NULL TIPO_MOVIMIENTO, which the column allows, makes CByte throw.
    ''' </summary>
    Public Shared Function SELECT_TIPO_MOVIMIENTO(ByVal numero_local As Byte, ByVal registro As Integer) As mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM
        Dim tipo_movimiento As mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM
        Using SQLConnection1 As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            SQLConnection1.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT TIPO_MOVIMIENTO FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, SQLConnection1)
                tipo_movimiento = CType(CByte(sqlcomm.ExecuteScalar), mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM)
            End Using
        End Using
        SELECT_TIPO_MOVIMIENTO = tipo_movimiento
    End Function

#End Region
#Region "DELETE"

    ''' <summary>
    ''' Removes one concept inside trs in a fixed order: check its movement type, unlink invoice
    ''' items if it is an expense invoice, delete the concept row, then delete its destination rows.
    ''' All three writes belong to trs, so they commit or roll back together with it.
    ''' </summary>
    Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Dim texto_sql As String
        ' This check has to come before the DELETE below; once the row is gone the lookup finds
        ' nothing, returns 0, and the unlinking step would be skipped.
        If SELECT_TIPO_MOVIMIENTO(numero_local, registro) = mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.FacturaGastos Then
            'TENGO QUE ACTUALIZAR LAS FACTURAS, YA QUE NO LO HICE CON UN FOREIGN KEY
            texto_sql = "UPDATE COMPRAS_FACTURAS_ITEMS SET REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = NULL WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS"
            Using sqlcomm As New SqlClient.SqlCommand(texto_sql, trs.Connection, trs)
                sqlcomm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                sqlcomm.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro)
                sqlcomm.ExecuteNonQuery()
            End Using
        End If
        ' Filters on the full primary key, so at most one row is removed.
        texto_sql = "DELETE FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO"
        Using sqlcomm As New SqlClient.SqlCommand(texto_sql, trs.Connection, trs)
            sqlcomm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            sqlcomm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            sqlcomm.Parameters.AddWithValue("@REGISTRO", registro)
            sqlcomm.ExecuteNonQuery()
        End Using
        ' Removes every destination row of this concept whatever its TIPO_MOVIMIENTO, matched
        ' through the destination's own NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS and
        ' REGISTRO_ASIENTOS_COSTOS_CONCEPTOS columns.
        Using SQLCommDestinosEliminar As New SqlClient.SqlCommand("DELETE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = @NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = @REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", trs.Connection, trs)
            SQLCommDestinosEliminar.Parameters.AddWithValue("REGISTRO_CUIT", REGISTRO_CUIT)
            SQLCommDestinosEliminar.Parameters.AddWithValue("@NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS", numero_local)
            SQLCommDestinosEliminar.Parameters.AddWithValue("@REGISTRO_ASIENTOS_COSTOS_CONCEPTOS", registro)
            SQLCommDestinosEliminar.ExecuteNonQuery()
        End Using
    End Sub

#End Region
#Region "INSERT"

    ''' <summary>
    ''' Adds a concept under the current P_NUMERO_LOCAL, which is not a parameter, and returns the
    ''' new REGISTRO; the new row's key is REGISTRO_CUIT, P_NUMERO_LOCAL and that return value. Pass
    ''' Int32.MinValue for numero1_comprobante, numero2_comprobante or numero_proveedor to store
    ''' NULL. The destined totals start at zero, so EXCEDENTE equals CANTIDAD until destinations
    ''' exist and UPDATE_CANTIDAD_DESTINADOS runs.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlClient.SqlTransaction, ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM, ByVal fecha As Date, ByVal letra_comprobante As String, ByVal numero1_comprobante As Integer, ByVal numero2_comprobante As Integer, ByVal descripcion_comprobante As String, ByVal numero_proveedor As Integer, ByVal nombre_proveedor As String, ByVal registro_cuentas_costos As Integer, ByVal tipo_concepto As mTiposGeneral.TiposConceptoCostoENUM, ByVal codigo_concepto As String, ByVal descripcion_concepto As String, ByVal unidad_medida As String, ByVal cantidad As Decimal, ByVal importe As Decimal) As Integer
        Dim registro As Integer
        ' UPDLOCK with HOLDLOCK keeps the scanned key range locked until trs ends, so a concurrent
        ' insert for the same tenant and local waits on this SELECT instead of reading the same
        ' maximum and colliding on the primary key.
        Using SQLCommand As New SqlClient.SqlCommand("SELECT MAX(REGISTRO) FROM ASIENTOS_COSTOS_CONCEPTOS WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL", trs.Connection, trs)
            SQLCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            SQLCommand.Parameters.AddWithValue("@NUMERO_LOCAL", P_NUMERO_LOCAL)
            Dim SQLDataReader As SqlClient.SqlDataReader = SQLCommand.ExecuteReader
            If SQLDataReader.Read Then
                ' MAX over no rows still returns one row holding NULL, so the first concept for a
                ' tenant and local gets 1; when the current maximum is 41, the new row gets 42.
                If Not IsDBNull(SQLDataReader(0)) Then
                    registro = CInt(SQLDataReader(0)) + 1
                Else
                    registro = 1
                End If
            Else
                registro = 1
            End If
            ' The reader is closed before the INSERT runs on the same connection, because an open
            ' reader blocks further commands on it unless multiple active result sets are enabled.
            SQLDataReader.Close()
        End Using
        Using sqlcomm As New SqlClient.SqlCommand("INSERT INTO ASIENTOS_COSTOS_CONCEPTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, TIPO_MOVIMIENTO, FECHA, LETRA_COMPROBANTE, NUMERO1_COMPROBANTE, NUMERO2_COMPROBANTE, DESCRIPCION_COMPROBANTE, NUMERO_PROVEEDOR, NOMBRE_PROVEEDOR, REGISTRO_CUENTA_COSTO, TIPO_CONCEPTO, CODIGO_CONCEPTO, DESCRIPCION_CONCEPTO, UNIDAD_MEDIDA, CANTIDAD, IMPORTE, CANTIDAD_DESTINADOS_ORDENES_COMPRA, CANTIDAD_DESTINADOS_MANUAL, CANTIDAD_DESTINADOS_RESUMEN_VENTAS, F_ALTA, USUARIO, FLAG_ARCHIVAR, NUMERO_TRANSMISION) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @TIPO_MOVIMIENTO, @FECHA, @LETRA_COMPROBANTE, @NUMERO1_COMPROBANTE, @NUMERO2_COMPROBANTE, @DESCRIPCION_COMPROBANTE, @NUMERO_PROVEEDOR, @NOMBRE_PROVEEDOR, @REGISTRO_CUENTA_COSTO, @TIPO_CONCEPTO, @CODIGO_CONCEPTO, @DESCRIPCION_CONCEPTO, @UNIDAD_MEDIDA, @CANTIDAD, @IMPORTE, @CANTIDAD_DESTINADOS_ORDENES_COMPRA, @CANTIDAD_DESTINADOS_MANUAL, @CANTIDAD_DESTINADOS_RESUMEN_VENTAS, @F_ALTA, @USUARIO, @FLAG_ARCHIVAR,@NUMERO_TRANSMISION)", trs.Connection, trs)
            sqlcomm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            sqlcomm.Parameters.AddWithValue("@NUMERO_LOCAL", P_NUMERO_LOCAL)
            sqlcomm.Parameters.AddWithValue("@REGISTRO", registro)
            sqlcomm.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
            sqlcomm.Parameters.AddWithValue("@FECHA", fecha)
            sqlcomm.Parameters.AddWithValue("@LETRA_COMPROBANTE", letra_comprobante)
            ' Int32.MinValue is the marker for "no number" and is stored as NULL;
            ' SELECT_NUMERO1_COMPROBANTE and SELECT_NUMERO2_COMPROBANTE turn NULL back into
            ' Int32.MinValue, so the marker round-trips.
            If numero1_comprobante <> Int32.MinValue Then
                sqlcomm.Parameters.AddWithValue("@NUMERO1_COMPROBANTE", numero1_comprobante)
            Else
                sqlcomm.Parameters.AddWithValue("@NUMERO1_COMPROBANTE", DBNull.Value)
            End If
            If numero2_comprobante <> Int32.MinValue Then
                sqlcomm.Parameters.AddWithValue("@NUMERO2_COMPROBANTE", numero2_comprobante)
            Else
                sqlcomm.Parameters.AddWithValue("@NUMERO2_COMPROBANTE", DBNull.Value)
            End If
            sqlcomm.Parameters.AddWithValue("@DESCRIPCION_COMPROBANTE", descripcion_comprobante)
            If numero_proveedor <> Int32.MinValue Then
                sqlcomm.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                sqlcomm.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            sqlcomm.Parameters.AddWithValue("@NOMBRE_PROVEEDOR", nombre_proveedor)
            sqlcomm.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", registro_cuentas_costos)
            sqlcomm.Parameters.AddWithValue("@TIPO_CONCEPTO", tipo_concepto)
            sqlcomm.Parameters.AddWithValue("@CODIGO_CONCEPTO", codigo_concepto)
            sqlcomm.Parameters.AddWithValue("@DESCRIPCION_CONCEPTO", descripcion_concepto)
            sqlcomm.Parameters.AddWithValue("@UNIDAD_MEDIDA", unidad_medida)
            sqlcomm.Parameters.AddWithValue("@CANTIDAD", cantidad)
            sqlcomm.Parameters.AddWithValue("@IMPORTE", importe)
            ' Within this class only UPDATE_CANTIDAD_DESTINADOS changes these three totals after
            ' the insert.
            sqlcomm.Parameters.AddWithValue("@CANTIDAD_DESTINADOS_ORDENES_COMPRA", 0)
            sqlcomm.Parameters.AddWithValue("@CANTIDAD_DESTINADOS_MANUAL", 0)
            sqlcomm.Parameters.AddWithValue("@CANTIDAD_DESTINADOS_RESUMEN_VENTAS", 0)
            sqlcomm.Parameters.AddWithValue("@F_ALTA", Date.Now)
            sqlcomm.Parameters.AddWithValue("@USUARIO", USUARIO)
            ' New rows always start with FLAG_ARCHIVAR set; UPDATE never touches it, and
            ' SELECT_FLAG_ARCHIVAR reads it back.
            sqlcomm.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            ' The transmission number is fetched through trs, so it is read inside the same
            ' transaction as this insert.
            sqlcomm.Parameters.AddWithValue("@NUMERO_TRANSMISION", oGT_META_DATOS.SELECT_CONTADOR_NUMERO_TRANSMISION(trs))
            sqlcomm.ExecuteNonQuery()
        End Using
        INSERT = registro
    End Function

#End Region
#Region "UPDATE"

    ''' <summary>
    ''' Overwrites one concept's document, supplier, account, concept, quantity and amount fields by
    ''' key, and stamps F_MODI and USUARIO. REGISTRO, F_ALTA, FLAG_ARCHIVAR, NUMERO_TRANSMISION and
    ''' the three destined totals stay as they were, so a new CANTIDAD moves EXCEDENTE directly:
    ''' with 5 destined, raising CANTIDAD from 10 to 12 moves EXCEDENTE from 5 to 7. Int32.MinValue
    ''' in the number arguments becomes NULL here as in INSERT.
    ''' </summary>
    Public Shared Sub UPDATE(ByRef trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal tipo_movimiento As mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM, ByVal fecha As Date, ByVal letra_comprobante As String, ByVal numero1_comprobante As Integer, ByVal numero2_comprobante As Integer, ByVal descripcion_comprobante As String, ByVal numero_proveedor As Integer, ByVal nombre_proveedor As String, ByVal registro_cuentas_costos As Integer, ByVal tipo_concepto As mTiposGeneral.TiposConceptoCostoENUM, ByVal codigo_concepto As String, ByVal descripcion_concepto As String, ByVal unidad_medida As String, ByVal cantidad As Decimal, ByVal importe As Decimal)
        Using sqlcomm As New SqlClient.SqlCommand("UPDATE ASIENTOS_COSTOS_CONCEPTOS SET TIPO_MOVIMIENTO = @TIPO_MOVIMIENTO, FECHA = @FECHA, LETRA_COMPROBANTE = @LETRA_COMPROBANTE, NUMERO1_COMPROBANTE = @NUMERO1_COMPROBANTE, NUMERO2_COMPROBANTE = @NUMERO2_COMPROBANTE, DESCRIPCION_COMPROBANTE = @DESCRIPCION_COMPROBANTE, NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, NOMBRE_PROVEEDOR = @NOMBRE_PROVEEDOR, REGISTRO_CUENTA_COSTO = @REGISTRO_CUENTA_COSTO, TIPO_CONCEPTO = @TIPO_CONCEPTO, CODIGO_CONCEPTO = @CODIGO_CONCEPTO, DESCRIPCION_CONCEPTO = @DESCRIPCION_CONCEPTO, UNIDAD_MEDIDA = @UNIDAD_MEDIDA, CANTIDAD = @CANTIDAD, IMPORTE = @IMPORTE, F_MODI = @F_MODI, USUARIO = @USUARIO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
            sqlcomm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
            sqlcomm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            sqlcomm.Parameters.AddWithValue("@REGISTRO", registro)
            sqlcomm.Parameters.AddWithValue("@TIPO_MOVIMIENTO", tipo_movimiento)
            sqlcomm.Parameters.AddWithValue("@FECHA", fecha)
            sqlcomm.Parameters.AddWithValue("@LETRA_COMPROBANTE", letra_comprobante)
            If numero1_comprobante <> Int32.MinValue Then
                sqlcomm.Parameters.AddWithValue("@NUMERO1_COMPROBANTE", numero1_comprobante)
            Else
                sqlcomm.Parameters.AddWithValue("@NUMERO1_COMPROBANTE", DBNull.Value)
            End If
            If numero2_comprobante <> Int32.MinValue Then
                sqlcomm.Parameters.AddWithValue("@NUMERO2_COMPROBANTE", numero2_comprobante)
            Else
                sqlcomm.Parameters.AddWithValue("@NUMERO2_COMPROBANTE", DBNull.Value)
            End If
            sqlcomm.Parameters.AddWithValue("@DESCRIPCION_COMPROBANTE", descripcion_comprobante)
            If numero_proveedor <> Int32.MinValue Then
                sqlcomm.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                sqlcomm.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            sqlcomm.Parameters.AddWithValue("@NOMBRE_PROVEEDOR", nombre_proveedor)
            sqlcomm.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", registro_cuentas_costos)
            sqlcomm.Parameters.AddWithValue("@TIPO_CONCEPTO", tipo_concepto)
            sqlcomm.Parameters.AddWithValue("@CODIGO_CONCEPTO", codigo_concepto)
            sqlcomm.Parameters.AddWithValue("@DESCRIPCION_CONCEPTO", descripcion_concepto)
            sqlcomm.Parameters.AddWithValue("@UNIDAD_MEDIDA", unidad_medida)
            sqlcomm.Parameters.AddWithValue("@CANTIDAD", cantidad)
            sqlcomm.Parameters.AddWithValue("@IMPORTE", importe)
            sqlcomm.Parameters.AddWithValue("@F_MODI", Date.Now)
            sqlcomm.Parameters.AddWithValue("@USUARIO", USUARIO)
            sqlcomm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Recomputes the three cached totals from ASIENTOS_COSTOS_DESTINOS, one per destination
    ''' movement type: OrdenCompra goes into CANTIDAD_DESTINADOS_ORDENES_COMPRA, Manual into
    ''' CANTIDAD_DESTINADOS_MANUAL, and CostoMercaderiaVendida into
    ''' CANTIDAD_DESTINADOS_RESUMEN_VENTAS. The totals change only when this runs, so it belongs
    ''' after any destination change, in the same trs so the sums include uncommitted changes.
    ''' Example: OrdenCompra rows of 2 and 3, one Manual row of 1 and no sales rows give 5, 1 and 0,
    ''' and with CANTIDAD 10 the SQL queries show EXCEDENTE 4.
    ''' </summary>
    Public Shared Sub UPDATE_CANTIDAD_DESTINADOS(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer)
        Dim cantidad_destinado_facturas_proveedores As Decimal = 0
        Dim cantidad_destinado_manual As Decimal
        Dim cantidad_destinado_resumen_ventas As Decimal
        '-FACTURAS-PROVEEDORES
        Using sqlcomm As New SqlClient.SqlCommand("SELECT ISNULL(SUM(CANTIDAD), 0) FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = " & numero_local & " AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = " & registro & " AND TIPO_MOVIMIENTO = " & mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.OrdenCompra, trs.Connection, trs)
            Dim SQLDataReader = sqlcomm.ExecuteReader
            SQLDataReader.Read()
            ' SUM over a REAL column comes back as a Double and is converted to Decimal on
            ' assignment.
            cantidad_destinado_facturas_proveedores = SQLDataReader(0)
            SQLDataReader.Close()
        End Using
        '-CARGA MANUAL
        cantidad_destinado_manual = 0
        Using sqlcomm As New SqlClient.SqlCommand("SELECT ISNULL(SUM(CANTIDAD), 0) FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = " & numero_local & " AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = " & registro & " AND TIPO_MOVIMIENTO = " & mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.Manual, trs.Connection, trs)
            Dim SQLDataReader = sqlcomm.ExecuteReader
            SQLDataReader.Read()
            cantidad_destinado_manual = SQLDataReader(0)
            SQLDataReader.Close()
        End Using
        '-RESUMEN-VENTAS
        cantidad_destinado_resumen_ventas = 0
        Using sqlcomm As New SqlClient.SqlCommand("SELECT ISNULL(SUM(CANTIDAD), 0) FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = " & numero_local & " AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = " & registro & " AND TIPO_MOVIMIENTO = " & mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.CostoMercaderiaVendida, trs.Connection, trs)
            Dim SQLDataReader = sqlcomm.ExecuteReader
            SQLDataReader.Read()
            cantidad_destinado_resumen_ventas = SQLDataReader(0)
            SQLDataReader.Close()
        End Using
        '-GUARDAR EN LA TABLA DE COSTOS ASIENTOS
        Using sqlcomm As New SqlClient.SqlCommand("UPDATE ASIENTOS_COSTOS_CONCEPTOS SET CANTIDAD_DESTINADOS_ORDENES_COMPRA = @CANTIDAD_DESTINADOS_ORDENES_COMPRA WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            sqlcomm.Parameters.AddWithValue("@CANTIDAD_DESTINADOS_ORDENES_COMPRA", cantidad_destinado_facturas_proveedores)
            sqlcomm.ExecuteNonQuery()
        End Using
        Using sqlcomm As New SqlClient.SqlCommand("UPDATE ASIENTOS_COSTOS_CONCEPTOS SET CANTIDAD_DESTINADOS_MANUAL = @CANTIDAD_DESTINADOS_MANUAL WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            sqlcomm.Parameters.AddWithValue("@CANTIDAD_DESTINADOS_MANUAL", cantidad_destinado_manual)
            sqlcomm.ExecuteNonQuery()
        End Using
        Using sqlcomm As New SqlClient.SqlCommand("UPDATE ASIENTOS_COSTOS_CONCEPTOS SET CANTIDAD_DESTINADOS_RESUMEN_VENTAS = @CANTIDAD_DESTINADOS_RESUMEN_VENTAS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, trs.Connection, trs)
            sqlcomm.Parameters.AddWithValue("@CANTIDAD_DESTINADOS_RESUMEN_VENTAS", cantidad_destinado_resumen_ventas)
            sqlcomm.ExecuteNonQuery()
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Derives the unit price in SQL as IMPORTE / CANTIDAD, for example 150.00 / 3 = 50, on its own
    ''' connection outside any transaction. MONEY divided by REAL yields a float, which is converted
    ''' to Decimal here. When no row matches, Read returns False and reading column 0 throws.
    ''' </summary>
    Public Shared Function SELECT_PRECIO(ByVal numero_local As Byte, ByVal registro As Integer) As Decimal
        Dim precio As Decimal
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using SQLCommand As New SqlClient.SqlCommand("SELECT IMPORTE / CANTIDAD FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlConnection)
                Using SQLDataReader As SqlClient.SqlDataReader = SQLCommand.ExecuteReader
                    SQLDataReader.Read()
                    precio = SQLDataReader(0)
                    SQLDataReader.Close()
                End Using
            End Using
        End Using
        SELECT_PRECIO = precio
    End Function

    ''' <summary>
    ''' Like the other single-column lookups below, it opens a new connection outside the caller's
    ''' transaction and reads the first row without checking Read, so a missing row throws. A NULL
    ''' code becomes the empty string, since DBNull converts to "" via ToString.
    ''' </summary>
    Public Shared Function SELECT_CODIGO_CONCEPTO(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Dim codigo_concepto As String
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT CODIGO_CONCEPTO FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlConnection)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                SQLDataReader.Read()
                codigo_concepto = SQLDataReader(0).ToString
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_CODIGO_CONCEPTO = codigo_concepto
    End Function

    ''' <summary>
    ''' A NULL description comes back as the empty string through DBNull.ToString; a missing row
    ''' throws when column 0 is read.
    ''' </summary>
    Public Shared Function SELECT_DESCRIPCION_CONCEPTO(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Dim descripcion_concepto As String
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT DESCRIPCION_CONCEPTO FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlConnection)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                SQLDataReader.Read()
                descripcion_concepto = SQLDataReader(0).ToString
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_DESCRIPCION_CONCEPTO = descripcion_concepto
    End Function

    ''' <summary>
    ''' A NULL unit of measure comes back as the empty string, following the same pattern as the
    ''' other text lookups.
    ''' </summary>
    Public Shared Function SELECT_UNIDAD_MEDIDA(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Dim unidad_medida As String
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT UNIDAD_MEDIDA FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlConnection)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                SQLDataReader.Read()
                unidad_medida = SQLDataReader(0).ToString
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_UNIDAD_MEDIDA = unidad_medida
    End Function

    ''' <summary>
    ''' The REAL column arrives as a Double and is converted to Decimal; a NULL CANTIDAD cannot be
    ''' converted and throws.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD(ByVal numero_local As Byte, ByVal registro As Integer) As Decimal
        Dim cantidad As Decimal
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT CANTIDAD FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlConnection)
                Using SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                    SQLDataReader.Read()
                    cantidad = SQLDataReader(0)
                    SQLDataReader.Close()
                End Using
            End Using
        End Using
        SELECT_CANTIDAD = cantidad
    End Function

    ''' <summary>
    ''' A MONEY column arrives as a Decimal, so no conversion of precision takes place; a NULL
    ''' amount throws on assignment.
    ''' </summary>
    Public Shared Function SELECT_IMPORTE(ByVal numero_local As Byte, ByVal registro As Integer) As Decimal
        Dim importe As Decimal
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT IMPORTE FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlConnection)
                Using SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                    SQLDataReader.Read()
                    importe = SQLDataReader(0)
                    SQLDataReader.Close()
                End Using
            End Using
        End Using
        SELECT_IMPORTE = importe
    End Function

    ''' <summary>
    ''' Unlike the other lookups, this one checks Read, so a missing row returns "" instead of
    ''' throwing; a NULL letter also returns "".
    ''' </summary>
    Public Shared Function SELECT_LETRA_COMPROBANTE(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Dim letra_comprobante As String
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Dim str_sql As String = "SELECT LETRA_COMPROBANTE FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using sqlcomm As New SqlClient.SqlCommand(str_sql, sqlConnection)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                If SQLDataReader.Read Then
                    letra_comprobante = SQLDataReader(0).ToString
                Else
                    letra_comprobante = ""
                End If
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_LETRA_COMPROBANTE = letra_comprobante
    End Function

    ''' <summary>
    ''' A NULL column maps back to Int32.MinValue, the same marker INSERT and UPDATE store as NULL,
    ''' so callers can pass the result straight back into them.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1_COMPROBANTE(ByVal numero_local As Byte, ByVal registro As Integer) As Integer
        Dim numero1_comprobante As Integer
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Dim str_sql As String = "SELECT NUMERO1_COMPROBANTE FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro
            Using sqlcomm As New SqlClient.SqlCommand(str_sql, sqlConnection)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                SQLDataReader.Read()
                If SQLDataReader(0) IsNot DBNull.Value Then
                    numero1_comprobante = SQLDataReader(0)
                Else
                    numero1_comprobante = Int32.MinValue
                End If
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_NUMERO1_COMPROBANTE = numero1_comprobante
    End Function

    ''' <summary>
    ''' Mirrors SELECT_NUMERO1_COMPROBANTE for the second number, including the Int32.MinValue
    ''' marker for NULL.
    ''' </summary>
    Public Shared Function SELECT_NUMERO2_COMPROBANTE(ByVal numero_local As Byte, ByVal registro As Integer) As Integer
        Dim numero2_comprobante As Integer
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT NUMERO2_COMPROBANTE FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlConnection)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                SQLDataReader.Read()
                If SQLDataReader(0) IsNot DBNull.Value Then
                    numero2_comprobante = SQLDataReader(0)
                Else
                    numero2_comprobante = Int32.MinValue
                End If
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_NUMERO2_COMPROBANTE = numero2_comprobante
    End Function

    ''' <summary>
    ''' Builds a display number from the letter, the first number padded to five digits and the
    ''' second padded to eight, each joined by " - ": letter A, 12 and 3456 give "A - 00012 -
    ''' 00003456". With a NULL letter the letter part is left out, so 12 and 3456 give "00012 -
    ''' 00003456".
    ''' </summary>
    Public Shared Function SELECT_NUMERO_COMPROBANTE(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Dim numero_comprobante As String
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT LETRA_COMPROBANTE, NUMERO1_COMPROBANTE, NUMERO2_COMPROBANTE FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlConnection)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                SQLDataReader.Read()
                If SQLDataReader("LETRA_COMPROBANTE") IsNot DBNull.Value Then
                    numero_comprobante = SQLDataReader("LETRA_COMPROBANTE").ToString & " - "
                Else
                    numero_comprobante = ""
                End If
                If SQLDataReader("NUMERO1_COMPROBANTE") IsNot DBNull.Value Then
                    numero_comprobante = numero_comprobante & Format(SQLDataReader("NUMERO1_COMPROBANTE"), "00000") & " - "
                Else
                    numero_comprobante = ""
                End If
                If SQLDataReader("NUMERO2_COMPROBANTE") IsNot DBNull.Value Then
                    numero_comprobante = numero_comprobante & Format(SQLDataReader("NUMERO2_COMPROBANTE"), "00000000")
                End If
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_NUMERO_COMPROBANTE = numero_comprobante
    End Function

    ''' <summary>
    ''' Adds up every destination row of the concept regardless of movement type, read live from
    ''' ASIENTOS_COSTOS_DESTINOS rather than from the cached columns. SUM over no rows is NULL,
    ''' which is returned as 0.
    ''' </summary>
    Public Shared Function SELECT_CANTIDAD_DESTINADA(ByVal numero_local As Byte, ByVal registro As Integer) As Decimal
        Dim cantidad As Decimal
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT SUM(CANTIDAD) FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL_ASIENTOS_COSTOS_CONCEPTOS = " & numero_local & " AND REGISTRO_ASIENTOS_COSTOS_CONCEPTOS = " & registro, sqlConnection)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                SQLDataReader.Read()
                If SQLDataReader(0) IsNot DBNull.Value Then
                    cantidad = SQLDataReader(0)
                Else
                    cantidad = 0
                End If
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_CANTIDAD_DESTINADA = cantidad
    End Function

    ''' <summary>
    ''' A NULL supplier name comes back as the empty string; a missing row throws when column 0 is
    ''' read.
    ''' </summary>
    Public Shared Function SELECT_NOMBRE_PROVEEDOR(ByVal numero_local As Byte, ByVal registro As Integer) As String
        Dim nombre_prooveedor As String
        Using conn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            conn.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT NOMBRE_PROVEEDOR FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, conn)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                SQLDataReader.Read()
                nombre_prooveedor = SQLDataReader(0).ToString
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_NOMBRE_PROVEEDOR = nombre_prooveedor
    End Function

    ''' <summary>
    ''' The BIT column converts directly to Boolean; a NULL flag or a missing row throws. INSERT
    ''' always writes True here.
    ''' </summary>
    Public Shared Function SELECT_FLAG_ARCHIVAR(ByVal numero_local As Byte, ByVal registro As Integer) As Boolean
        Dim resultado As Boolean
        Using sqlConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlConnection.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT FLAG_ARCHIVAR FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = " & REGISTRO_CUIT & " AND NUMERO_LOCAL = " & numero_local & " AND REGISTRO = " & registro, sqlConnection)
                Dim SQLDataReader As SqlClient.SqlDataReader = sqlcomm.ExecuteReader
                SQLDataReader.Read()
                resultado = SQLDataReader(0)
                SQLDataReader.Close()
            End Using
        End Using
        SELECT_FLAG_ARCHIVAR = resultado
    End Function

    ''' <summary>
    ''' Counts concepts of the tenant with this supplier number across all locals, so any single
    ''' match returns True. COUNT returns an Integer, widened to Long on assignment.
    ''' </summary>
    Public Shared Function EXISTE_PROVEEDOR(ByVal numero_proveedor As Integer) As Boolean
        Dim resultado As Boolean
        Dim cantidad As Long
        Using sqlcon As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlcon.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", sqlcon)
                sqlcomm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                sqlcomm.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
                cantidad = sqlcomm.ExecuteScalar
                If cantidad > 0 Then
                    resultado = True
                Else
                    resultado = False
                End If
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Matches REGISTRO for the tenant without filtering by NUMERO_LOCAL; since INSERT numbers
    ''' REGISTRO separately per local, a number used under any local makes this return True.
    ''' </summary>
    Public Shared Function EXISTE(ByVal registro As Integer) As Boolean
        Dim resultado As Boolean
        Dim cantidad As Long
        Using sqlcon As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Int32.MinValue))
            sqlcon.Open()
            Using sqlcomm As New SqlClient.SqlCommand("SELECT COUNT(*) FROM ASIENTOS_COSTOS_CONCEPTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", sqlcon)
                sqlcomm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
                sqlcomm.Parameters.AddWithValue("@REGISTRO", registro)
                cantidad = sqlcomm.ExecuteScalar
                If cantidad > 0 Then
                    resultado = True
                Else
                    resultado = False
                End If
            End Using
        End Using
        Return resultado
    End Function

End Class
