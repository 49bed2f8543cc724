' Stores purchase receipts in COMPRAS_RECEPCION, numbered per mDB.REGISTRO_CUIT by REGISTRO, and
' keeps their item lines, purchase-order links and stock entry in step with the header. INSERT and
' UPDATE run inside the caller's SqlTransaction. They write the header, then insert the items and
' order links from the supplied DataSetCOMPRAS_RECEPCION, and finish with INSERT_ASIENTOS_STOCK,
' which reads those rows back through the same transaction to build the stock movement. UPDATE
' first deletes the old children and the old stock entry, so each save rebuilds them completely.
' The SELECT_ and EXISTE functions each open their own connection outside any transaction and read
' one value of one receipt. Apart from CREATE and the SQL property, every statement here filters
' on mDB.REGISTRO_CUIT, so that shared value must be set before any call.
Imports TelvoRo.mTiposGeneral
Imports System.Data.SqlClient
Imports TelvoRo.DataSetCOMPRAS_RECEPCION
Imports TelvoRo.DataSetASIENTOS_STOCK

''' <summary>
''' Has only Shared members and keeps no state of its own. Context such as REGISTRO_CUIT, USUARIO,
''' P_NUMERO_LOCAL and the connection string is read from mDB on every call.
''' </summary>
Public Class oCOMPRAS_RECEPCION

    ''' <summary>
    ''' Listing query that joins each receipt to five lookup tables. LEFT JOIN keeps a receipt whose
    ''' code is NULL or has no match; its description columns are then NULL. SELECT * also returns
    ''' every lookup table's own DESCRIPCION, so the explicit aliases give the receipt's LETRA and
    ''' DESCRIPCION, and each lookup description, a distinct column name. The text has no WHERE
    ''' clause, so it returns the receipts of every REGISTRO_CUIT unless a filter is appended to it.
    ''' </summary>
    Public Shared ReadOnly Property SQL As String
        Get
            Return "SELECT *, TIPOS_COMPROBANTE_RECEPCION.DESCRIPCION AS DESCRIPCION_TIPO_COMPROBANTE, TIPOS_DOCUMENTO.DESCRIPCION AS DESCRIPCION_TIPO_DOCUMENTO, COMPRAS_RECEPCION.LETRA AS LETRA, COMPRAS_RECEPCION.DESCRIPCION AS DESCRIPCION, TIPOS_CONDICION_IVA_EMPRESA.DESCRIPCION AS DESCRIPCION_CONDICION_IVA, TIPOS_PROVINCIA.NOMBRE AS NOMBRE_PROVINCIA, TIPOS_CONTROL_FACTURACION_REMITO.DESCRIPCION AS DESCRIPCION_TIPOS_CONTROL_FACTURACION FROM COMPRAS_RECEPCION LEFT JOIN TIPOS_COMPROBANTE_RECEPCION ON TIPOS_COMPROBANTE_RECEPCION.TIPO = COMPRAS_RECEPCION.TIPO_COMPROBANTE LEFT JOIN TIPOS_DOCUMENTO ON TIPOS_DOCUMENTO.TIPO = COMPRAS_RECEPCION.TIPO_DOCUMENTO LEFT JOIN TIPOS_CONDICION_IVA_EMPRESA ON TIPOS_CONDICION_IVA_EMPRESA.TIPO = COMPRAS_RECEPCION.CONDICION_IVA LEFT JOIN TIPOS_PROVINCIA ON TIPOS_PROVINCIA.CODIGO = COMPRAS_RECEPCION.CODIGO_PROVINCIA LEFT JOIN TIPOS_CONTROL_FACTURACION_REMITO ON TIPOS_CONTROL_FACTURACION_REMITO.TIPO = COMPRAS_RECEPCION.TIPO_CONTROL_FACTURACION"
        End Get
    End Property

    ''' <summary>
    ''' Creates the table and then three indexes, in that order, through the given transaction. The
    ''' table has to exist before any CREATE INDEX can refer to it. If the table already exists, the
    ''' first ExecuteNonQuery throws and no index is attempted. The composite primary key
    ''' (REGISTRO_CUIT, REGISTRO) lets INSERT restart numbering at 1 for each REGISTRO_CUIT.
    ''' </summary>
    Public Shared Sub CREATE(trs As SqlTransaction)
        ' TABLA : COMPRAS_RECEPCION
        Dim sSQL As String = "CREATE TABLE COMPRAS_RECEPCION (REGISTRO_CUIT INTEGER NOT NULL, REGISTRO INTEGER NOT NULL, NUMERO_ALMACEN SMALLINT, FECHA_RECEPCION DATE, TIPO_COMPROBANTE SMALLINT, FECHA DATE, LETRA NVARCHAR(1), NUMERO1 INT, NUMERO2 INT, NUMERO_PROVEEDOR INT, NOMBRE NVARCHAR(50), TIPO_DOCUMENTO SMALLINT, NUMERO_DOCUMENTO NVARCHAR(15), CONDICION_IVA TINYINT, CALLE NVARCHAR(50), NUMERO_CASA NVARCHAR(6), PISO NVARCHAR(5), DPTO NVARCHAR(5), LOCALIDAD NVARCHAR(50), CP NVARCHAR(6), CODIGO_PROVINCIA SMALLINT, DESCRIPCION NVARCHAR(160), NOMBRE_RECEPTOR NVARCHAR(50), TIPO_CONTROL_FACTURACION TINYINT, ANULADO BIT, FECHA_ANULADO DATE, F_ALTA DATETIME, F_MODI DATETIME, USUARIO NVARCHAR(30), FLAG_ARCHIVAR BIT, CONSTRAINT PK_COMPRAS_RECEPCION PRIMARY KEY (REGISTRO_CUIT, REGISTRO))"
        Using cmd As SqlCommand = New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Serves lookups of receipts by document type and number within one REGISTRO_CUIT.
        Using cmd As SqlCommand = New SqlCommand("CREATE INDEX IX_COMPRAS_RECEPCION_REGISTRO_CUIT_TIPO_DOCUMENTO_NUMERO_DOCUMENTO ON COMPRAS_RECEPCION (REGISTRO_CUIT, TIPO_DOCUMENTO, NUMERO_DOCUMENTO)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Serves filtering and ordering of receipts by document date.
        Using cmd As SqlCommand = New SqlCommand("CREATE INDEX IX_COMPRAS_RECEPCION_FECHA ON COMPRAS_RECEPCION (FECHA)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        ' Serves supplier lookups such as EXISTE_PROVEEDOR.
        Using cmd As SqlCommand = New SqlCommand("CREATE INDEX IX_COMPRAS_RECEPCION_NUMERO_PROVEEDOR ON COMPRAS_RECEPCION (NUMERO_PROVEEDOR)", trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' Writes a new receipt and all its dependent rows on trs and returns the REGISTRO assigned to
    ''' it. The order matters. The header comes first so the number exists. Items and order links
    ''' are then stored under that number. The stock entry comes last because INSERT_ASIENTOS_STOCK
    ''' rebuilds it from the stored rows, not from the dataset. Any failing statement throws, and
    ''' rolling back is left to whoever owns trs.
    ''' </summary>
    Public Shared Function INSERT(ByRef trs As SqlTransaction, numero_almacen As Short, tipo_comprobante As TiposComprobanteRecepcionEnum, fecha_recepcion As DateTime, fecha As DateTime, letra As String, Numero1 As Integer, numero2 As Integer, numero_proveedor As Integer, condicion_iva As TiposCondicionIvaEmpresasENUM, tipo_documento As TiposDocumentoENUM, numero_documento As String, nombre As String, calle As String, numero_casa As String, piso As String, dpto As String, localidad As String, cp As String, codigo_provincia As Short, descripcion As String, nombre_receptor As String, tipo_control_facturacion As TiposControlFacturacionRemitoENUM, dsCOMPRAS_RECEPCION As DataSetCOMPRAS_RECEPCION) As Integer
        ' Numbering is the current maximum for this REGISTRO_CUIT plus one.
        ' A missing maximum counts as 0, so the first receipt gets 1. The maximum is read
        ' through trs and locked until the transaction ends.
        Dim registro As Integer
        ' Example: if this REGISTRO_CUIT holds receipts 1, 2 and 5, MAX is 5 and the new REGISTRO
        ' is 6. Numbers freed by DELETE below the maximum are never reused.
        Using cmdMax As SqlCommand = New SqlCommand("SELECT ISNULL(MAX(REGISTRO), 0) + 1 FROM COMPRAS_RECEPCION WITH (UPDLOCK, HOLDLOCK) WHERE REGISTRO_CUIT = @REGISTRO_CUIT", trs.Connection, trs)
            cmdMax.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            registro = CInt(cmdMax.ExecuteScalar())
        End Using

        Using cmd As SqlCommand = New SqlCommand("INSERT INTO COMPRAS_RECEPCION (REGISTRO_CUIT, REGISTRO, NUMERO_ALMACEN, FECHA_RECEPCION, TIPO_COMPROBANTE, FECHA, LETRA, NUMERO1, NUMERO2, NUMERO_PROVEEDOR, CONDICION_IVA, TIPO_DOCUMENTO, NUMERO_DOCUMENTO, NOMBRE, CALLE, NUMERO_CASA, PISO, DPTO, LOCALIDAD, CP, CODIGO_PROVINCIA, DESCRIPCION, NOMBRE_RECEPTOR, TIPO_CONTROL_FACTURACION, ANULADO, F_ALTA, USUARIO, FLAG_ARCHIVAR) VALUES (@REGISTRO_CUIT, @REGISTRO, @NUMERO_ALMACEN, @FECHA_RECEPCION, @TIPO_COMPROBANTE, @FECHA, @LETRA, @NUMERO1, @NUMERO2, @NUMERO_PROVEEDOR, @CONDICION_IVA, @TIPO_DOCUMENTO, @NUMERO_DOCUMENTO, @NOMBRE, @CALLE, @NUMERO_CASA, @PISO, @DPTO, @LOCALIDAD, @CP, @CODIGO_PROVINCIA, @DESCRIPCION, @NOMBRE_RECEPTOR, @TIPO_CONTROL_FACTURACION, @ANULADO, @F_ALTA, @USUARIO, @FLAG_ARCHIVAR)", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            cmd.Parameters.AddWithValue("@FECHA_RECEPCION", fecha_recepcion)
            ' The enum arguments are passed to AddWithValue as they are, and the parameter takes
            ' the enum's underlying integer type.
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@LETRA", letra)
            cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            ' Integer.MinValue means the receipt has no supplier and is stored as NULL.
            ' INSERT_ASIENTOS_STOCK and SELECT_COMPRAS_RECEPCION_NUMERO_PROVEEDOR turn NULL back
            ' into Integer.MinValue.
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            ' Short.MinValue means no province and is stored as NULL. The LEFT JOIN in SQL then
            ' returns a NULL NOMBRE_PROVINCIA for that receipt.
            If codigo_provincia <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@NOMBRE_RECEPTOR", nombre_receptor)
            cmd.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION", tipo_control_facturacion)
            ' A new receipt always starts not annulled. FECHA_ANULADO and F_MODI are left NULL
            ' until UPDATE_ANULAR or UPDATE fill them.
            cmd.Parameters.AddWithValue("@ANULADO", False)
            ' F_ALTA is the local clock at insert. INSERT_ASIENTOS_STOCK later uses it as the
            ' cutoff for the warehouse checks, so every receipt needs it.
            cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            cmd.ExecuteNonQuery()
        End Using

        ' The items are stored under the new REGISTRO before the stock step, because
        ' INSERT_ASIENTOS_STOCK reads them back from the table.
        oCOMPRAS_RECEPCION_ITEMS.INSERT(trs, registro, dsCOMPRAS_RECEPCION)

        ' Adds one order link per dataset row, keeping that row's own RENGLON and the referenced
        ' order's REGISTRO_ORDEN_COMPRA and RENGLON_ORDEN_COMPRA. An empty table skips the loop.
        If (dsCOMPRAS_RECEPCION.COMPRAS_RECEPCION_ORDENES_COMPRA.Count > 0) Then
            For i As Integer = 0 To dsCOMPRAS_RECEPCION.COMPRAS_RECEPCION_ORDENES_COMPRA.Count - 1
                Dim rowCOMPRAS_RECEPCION_ORDENES_COMPRA As COMPRAS_RECEPCION_ORDENES_COMPRARow = dsCOMPRAS_RECEPCION.COMPRAS_RECEPCION_ORDENES_COMPRA(i)
                Call oCOMPRAS_RECEPCION_ORDENES_COMPRA.INSERT(trs, registro, rowCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLON, rowCOMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRA, rowCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLON_ORDEN_COMPRA, rowCOMPRAS_RECEPCION_ORDENES_COMPRA.CANTIDAD)
            Next
        End If

        ' Runs on trs, so it sees the header and items written above before they are committed.
        INSERT_ASIENTOS_STOCK(trs, registro)

        Return registro
    End Function

    ''' <summary>
    ''' Rewrites an existing receipt by deleting and reinserting its children, not by comparing old
    ''' and new rows. The header is updated in place. REGISTRO, F_ALTA, ANULADO and FECHA_ANULADO
    ''' keep their stored values because the SET list leaves them out. The dataset must therefore
    ''' hold the complete current set of items and order links, not only the changed ones.
    ''' </summary>
    Public Shared Sub UPDATE(trs As SqlTransaction, registro As Integer, numero_almacen As Short, tipo_comprobante As TiposComprobanteRecepcionEnum, fecha_recepcion As DateTime, fecha As DateTime, letra As String, Numero1 As Integer, numero2 As Integer, numero_proveedor As Integer, condicion_iva As TiposCondicionIvaEmpresasENUM, tipo_documento As TiposDocumentoENUM, numero_documento As String, nombre As String, calle As String, numero_casa As String, piso As String, dpto As String, localidad As String, cp As String, codigo_provincia As Short, descripcion As String, nombre_receptor As String, tipo_control_facturacion As TiposControlFacturacionRemitoENUM, dsCOMPRAS_RECEPCION As DataSetCOMPRAS_RECEPCION)
        ' Old item and order-link rows are cleared first, so that the inserts further down start
        ' from an empty set for this REGISTRO.
        Call oCOMPRAS_RECEPCION_ITEMS.DELETE(trs, registro)
        Call oCOMPRAS_RECEPCION_ORDENES_COMPRA.DELETE(trs, registro)

        ' The existing stock entry is found by movement type RecepcionCompra, mDB.P_NUMERO_LOCAL
        ' and this REGISTRO. This lookup receives no transaction, and a result of 0 is treated as
        ' no entry.
        Dim registro_asiento_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.RecepcionCompra, mDB.P_NUMERO_LOCAL, registro)
        ' The old entry is removed so that the one rebuilt by INSERT_ASIENTOS_STOCK at the end
        ' takes its place.
        If (registro_asiento_stock <> 0) Then Call oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asiento_stock)
        ' F_MODI receives the local clock and USUARIO is overwritten with mDB.USUARIO, so after an
        ' edit USUARIO names the last editor, not the creator. If REGISTRO does not exist, no row
        ' is updated and no error is raised here.
        Using cmd As SqlCommand = New SqlCommand("UPDATE COMPRAS_RECEPCION SET NUMERO_ALMACEN = @NUMERO_ALMACEN, FECHA_RECEPCION = @FECHA_RECEPCION, TIPO_COMPROBANTE = @TIPO_COMPROBANTE, FECHA = @FECHA, LETRA = @LETRA, NUMERO1 = @NUMERO1, NUMERO2 = @NUMERO2, NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR, CONDICION_IVA = @CONDICION_IVA, TIPO_DOCUMENTO = @TIPO_DOCUMENTO, NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, NOMBRE = @NOMBRE, CALLE = @CALLE, NUMERO_CASA = @NUMERO_CASA, PISO = @PISO, DPTO = @DPTO, LOCALIDAD = @LOCALIDAD, CP = @CP, CODIGO_PROVINCIA = @CODIGO_PROVINCIA, DESCRIPCION = @DESCRIPCION, NOMBRE_RECEPTOR = @NOMBRE_RECEPTOR, TIPO_CONTROL_FACTURACION = @TIPO_CONTROL_FACTURACION, F_MODI = @F_MODI, USUARIO = @USUARIO, FLAG_ARCHIVAR = @FLAG_ARCHIVAR WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
            cmd.Parameters.AddWithValue("@FECHA_RECEPCION", fecha_recepcion)
            cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
            cmd.Parameters.AddWithValue("@FECHA", fecha)
            cmd.Parameters.AddWithValue("@LETRA", letra)
            cmd.Parameters.AddWithValue("@NUMERO1", Numero1)
            cmd.Parameters.AddWithValue("@NUMERO2", numero2)
            ' Same NULL rule for the supplier as in INSERT.
            If numero_proveedor <> Integer.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)
            Else
                cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
            cmd.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
            cmd.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
            cmd.Parameters.AddWithValue("@NOMBRE", nombre)
            cmd.Parameters.AddWithValue("@CALLE", calle)
            cmd.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
            cmd.Parameters.AddWithValue("@PISO", piso)
            cmd.Parameters.AddWithValue("@DPTO", dpto)
            cmd.Parameters.AddWithValue("@LOCALIDAD", localidad)
            cmd.Parameters.AddWithValue("@CP", cp)
            ' Same NULL rule for the province as in INSERT.
            If codigo_provincia <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
            Else
                cmd.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
            cmd.Parameters.AddWithValue("@NOMBRE_RECEPTOR", nombre_receptor)
            cmd.Parameters.AddWithValue("@TIPO_CONTROL_FACTURACION", tipo_control_facturacion)
            cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
            cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
            cmd.Parameters.AddWithValue("@FLAG_ARCHIVAR", True)
            cmd.ExecuteNonQuery()
        End Using

        ' Reinserts every item from the dataset, since all stored items were deleted at the top.
        oCOMPRAS_RECEPCION_ITEMS.INSERT(trs, registro, dsCOMPRAS_RECEPCION)

        If (dsCOMPRAS_RECEPCION.COMPRAS_RECEPCION_ORDENES_COMPRA.Count > 0) Then
            For i As Integer = 0 To dsCOMPRAS_RECEPCION.COMPRAS_RECEPCION_ORDENES_COMPRA.Count - 1
                Dim rowCOMPRAS_RECEPCION_ORDENES_COMPRA As COMPRAS_RECEPCION_ORDENES_COMPRARow = dsCOMPRAS_RECEPCION.COMPRAS_RECEPCION_ORDENES_COMPRA(i)
                Call oCOMPRAS_RECEPCION_ORDENES_COMPRA.INSERT(trs, registro, rowCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLON, rowCOMPRAS_RECEPCION_ORDENES_COMPRA.REGISTRO_ORDEN_COMPRA, rowCOMPRAS_RECEPCION_ORDENES_COMPRA.RENGLON_ORDEN_COMPRA, rowCOMPRAS_RECEPCION_ORDENES_COMPRA.CANTIDAD)
            Next
        End If

        ' The stock entry is rebuilt after the header write, so it uses the new warehouse, date,
        ' numbering and items.
        INSERT_ASIENTOS_STOCK(trs, registro)
    End Sub

    ''' <summary>
    ''' Builds the stock movement for one stored receipt from the database rows. It reads the
    ''' header, then the item lines whose CODIGO exists in TABLA_ITEMS_VENTA, and tests each item
    ''' for stock management in the receipt's warehouse. A managed item becomes one stock line. An
    ''' unmanaged item marked BULTO is expanded into its components from TABLA_ITEMS_VENTA_BULTOS,
    ''' and each component its warehouse manages becomes a line. An entry is written only when at
    ''' least one line results.
    ''' </summary>
    Public Shared Sub INSERT_ASIENTOS_STOCK(trs As SqlTransaction, registro As Integer)
        Dim tipo_comprobante As TiposComprobanteRecepcionEnum
        Dim fecha As Date
        Dim letra As String
        Dim numero1 As Integer
        Dim numero2 As Integer
        Dim numero_proveedor As Integer
        Dim tipo_documento As Short
        Dim numero_documento As String
        Dim nombre As String
        Dim descripcion As String
        Dim numero_almacen As Short
        Dim f_alta As DateTime

        ' Reads through trs, so a header written earlier in the same transaction is visible. The
        ' receipt must exist: with no row, the first column access throws
        ' InvalidOperationException.
        Using cmd As SqlCommand = New SqlCommand("SELECT * FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
            ' The reader is closed before any further command runs, because a connection allows
            ' only one open reader unless multiple active result sets are enabled.
            Dim dr As SqlDataReader = cmd.ExecuteReader
            dr.Read()
            ' CByte throws OverflowException if the stored SMALLINT is outside 0 to 255.
            tipo_comprobante = CByte(dr("tipo_comprobante"))
            fecha = CDate(dr("fecha"))
            letra = dr("letra").ToString
            numero1 = CInt(dr("NUMERO1"))
            numero2 = CInt(dr("numero2"))
            ' A NULL supplier becomes Integer.MinValue, the sentinel that the stock entry also
            ' receives for no supplier.
            If dr("numero_proveedor") IsNot DBNull.Value Then
                numero_proveedor = CInt(dr("numero_proveedor"))
            Else
                numero_proveedor = Integer.MinValue
            End If
            tipo_documento = CShort(dr("tipo_documento"))
            numero_documento = dr("numero_documento").ToString
            nombre = dr("nombre").ToString
            descripcion = dr("descripcion").ToString
            ' The warehouse feeds every per-item check below. A NULL NUMERO_ALMACEN makes CShort
            ' throw.
            numero_almacen = CShort(dr("NUMERO_ALMACEN"))
            ' The cutoff for the warehouse checks is the creation time, not FECHA. UPDATE never
            ' changes F_ALTA, so a rebuilt entry is judged against the same cutoff as the first
            ' one.
            f_alta = Convert.ToDateTime(dr("F_ALTA"))
            dr.Close()
        End Using

        '-------------------------------------------------------------------------------
        ' ITEMS ADICIONADOS
        '-------------------------------------------------------------------------------
        Dim ds As New DataSetCOMPRAS_RECEPCION
        ' The INNER JOIN drops item lines whose CODIGO has no TABLA_ITEMS_VENTA row for the same
        ' REGISTRO_CUIT, so those lines never reach stock.
        Dim sSQL As String = "SELECT COMPRAS_RECEPCION_ITEMS.* FROM COMPRAS_RECEPCION_ITEMS INNER JOIN TABLA_ITEMS_VENTA ON TABLA_ITEMS_VENTA.REGISTRO_CUIT = COMPRAS_RECEPCION_ITEMS.REGISTRO_CUIT AND TABLA_ITEMS_VENTA.CODIGO = COMPRAS_RECEPCION_ITEMS.CODIGO WHERE COMPRAS_RECEPCION_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND COMPRAS_RECEPCION_ITEMS.REGISTRO = @REGISTRO"
        Using da As SqlDataAdapter = New SqlDataAdapter(sSQL, trs.Connection)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
            ' The adapter's command has to be enlisted in trs. A command on a connection with a
            ' pending local transaction, but without its Transaction set, throws when executed.
            da.SelectCommand.Transaction = trs
            da.Fill(ds.COMPRAS_RECEPCION_ITEMS)
        End Using

        ' Collects the stock lines for this receipt. Their RENGLON is derived from the running
        ' Count.
        Dim dsASIENTOS_STOCK As New DataSetASIENTOS_STOCK

        For Each rowCOMPRAS_RECEPCION_ITEMS As COMPRAS_RECEPCION_ITEMSRow In ds.COMPRAS_RECEPCION_ITEMS
            Dim gestiona_stock As Boolean

            ' An item manages stock here when TABLA_ITEMS_VENTA_ALMACENES has at least one row for
            ' its code and this warehouse with FECHA_INICIO on or before the receipt's F_ALTA.
            Using cmd As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", rowCOMPRAS_RECEPCION_ITEMS.CODIGO)
                cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                cmd.Parameters.AddWithValue("@F_ALTA", f_alta)
                If CInt(cmd.ExecuteScalar) > 0 Then
                    gestiona_stock = True
                Else
                    gestiona_stock = False
                End If
            End Using

            If gestiona_stock = True Then
                Dim rowASIENTOS_STOCK_ITEMS As ASIENTOS_STOCK_ITEMSRow = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
                ' Example: with two lines already added, Count is 2 and this line gets RENGLON 3.
                ' Lines are numbered 1, 2, 3 in one sequence across direct items and bundle
                ' components.
                rowASIENTOS_STOCK_ITEMS.RENGLON = CShort(dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Count + 1)
                rowASIENTOS_STOCK_ITEMS.CODIGO = rowCOMPRAS_RECEPCION_ITEMS.CODIGO
                rowASIENTOS_STOCK_ITEMS.DESCRIPCION = rowCOMPRAS_RECEPCION_ITEMS.DESCRIPCION
                rowASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDA = rowCOMPRAS_RECEPCION_ITEMS.UNIDAD_MEDIDA
                ' A positive accepted quantity is booked as an inflow, anything else as an outflow
                ' of its absolute value, both scaled by the unit coefficient. Example:
                ' CANTIDAD_ACEPTADO 4 with COEFICIENTE_UNIDAD_MEDIDA 12 gives CANTIDAD_INGRESO 48.
                ' A value of -2 with 12 gives CANTIDAD_EGRESO 24. Zero gives a line with 0 in and
                ' 0 out.
                If rowCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADO > 0 Then
                    rowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = CDbl(rowCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADO * rowCOMPRAS_RECEPCION_ITEMS.COEFICIENTE_UNIDAD_MEDIDA)
                    rowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = 0
                Else
                    rowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = 0
                    rowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = CDbl(-1 * rowCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADO * rowCOMPRAS_RECEPCION_ITEMS.COEFICIENTE_UNIDAD_MEDIDA)
                End If
                rowASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = numero_almacen
                rowASIENTOS_STOCK_ITEMS.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(rowCOMPRAS_RECEPCION_ITEMS.CODIGO, Nothing)
                rowASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(rowCOMPRAS_RECEPCION_ITEMS.CODIGO, Nothing)
                rowASIENTOS_STOCK_ITEMS.OBSERVACIONES = ""
                dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(rowASIENTOS_STOCK_ITEMS)
            Else
                ' Components are considered only when the bundle's own code is not managed in this
                ' warehouse. A managed bundle is booked as itself in the branch above and never as
                ' its components.
                If rowCOMPRAS_RECEPCION_ITEMS.BULTO = True Then
                    Dim codigo_elemento As String = ""
                    Dim cantidad As Decimal = 0
                    Dim dt As New DataTable
                    ' Lists the bundle's components. Each row's CANTIDAD multiplies the accepted
                    ' quantity below.
                    Using da As SqlDataAdapter = New SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection)
                        da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        da.SelectCommand.Parameters.AddWithValue("@CODIGO", rowCOMPRAS_RECEPCION_ITEMS.CODIGO)
                        da.SelectCommand.Transaction = trs
                        da.Fill(dt)
                    End Using
                    For Each rowSELECT_ULTIMA_SALIDA As DataRow In dt.Rows
                        codigo_elemento = rowSELECT_ULTIMA_SALIDA("CODIGO_ELEMENTO").ToString
                        cantidad = CDec(rowSELECT_ULTIMA_SALIDA("CANTIDAD"))

                        Dim gestiona_stock_elemento As Boolean
                        ' Applies the same warehouse and F_ALTA test as for the item, this time to
                        ' the component's code.
                        Using cmd As SqlCommand = New SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA_ALMACENES WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO AND NUMERO_ALMACEN = @NUMERO_ALMACEN AND FECHA_INICIO <= @F_ALTA", trs.Connection, trs)
                            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                            cmd.Parameters.AddWithValue("@CODIGO", codigo_elemento)
                            cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
                            cmd.Parameters.AddWithValue("@F_ALTA", f_alta)
                            If CInt(cmd.ExecuteScalar) > 0 Then
                                gestiona_stock_elemento = True
                            Else
                                gestiona_stock_elemento = False
                            End If
                        End Using

                        If gestiona_stock_elemento = True Then
                            Dim rowASIENTOS_STOCK_ITEMS As ASIENTOS_STOCK_ITEMSRow = dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
                            rowASIENTOS_STOCK_ITEMS.RENGLON = CShort(dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Count + 1)
                            rowASIENTOS_STOCK_ITEMS.CODIGO = codigo_elemento
                            ' Description and unit are taken from the component's own
                            ' TABLA_ITEMS_VENTA record, not from the receipt line.
                            rowASIENTOS_STOCK_ITEMS.DESCRIPCION = oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION(codigo_elemento, Nothing)
                            rowASIENTOS_STOCK_ITEMS.UNIDAD_MEDIDA = oTABLA_ITEMS_VENTA.SELECT_UNIDAD_MEDIDA(codigo_elemento, Nothing)
                            ' The component's CANTIDAD takes the place of the unit coefficient.
                            ' Example: 3 bundles accepted, with CANTIDAD 6, give CANTIDAD_INGRESO
                            ' 18, and -3 gives CANTIDAD_EGRESO 18. At zero, both this test and the
                            ' one in the item branch produce 0 in and 0 out.
                            If Not rowCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADO < 0 Then
                                rowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = CDbl(rowCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADO * cantidad)
                                rowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = 0
                            Else
                                rowASIENTOS_STOCK_ITEMS.CANTIDAD_INGRESO = 0
                                rowASIENTOS_STOCK_ITEMS.CANTIDAD_EGRESO = CDbl(-1 * rowCOMPRAS_RECEPCION_ITEMS.CANTIDAD_ACEPTADO * cantidad)
                            End If
                            rowASIENTOS_STOCK_ITEMS.NUMERO_ALMACEN = numero_almacen
                            rowASIENTOS_STOCK_ITEMS.NUMERO_LOTE = ""
                            ' Component lines get an empty lot and Integer.MinValue as supplier,
                            ' the sentinel for none.
                            rowASIENTOS_STOCK_ITEMS.NUMERO_PROVEEDOR = Integer.MinValue
                            rowASIENTOS_STOCK_ITEMS.PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(codigo_elemento, Nothing)
                            rowASIENTOS_STOCK_ITEMS.FECHA_PRECIO_COMPRA = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(codigo_elemento, Nothing)
                            rowASIENTOS_STOCK_ITEMS.OBSERVACIONES = ""

                            dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(rowASIENTOS_STOCK_ITEMS)

                        End If
                    Next
                End If
            End If

        Next

        ' When no line qualified, no stock entry is written for the receipt at all.
        If dsASIENTOS_STOCK.ASIENTOS_STOCK_ITEMS.Count > 0 Then
            ' The entry text is the receipt type's description followed by a space and the letter.
            ' The Integer.MinValue and Short.MinValue arguments fill the positions this movement
            ' has no value for.
            Call oASIENTOS_STOCK.INSERT(trs, TiposMovimientosStockENUM.RecepcionCompra, registro, fecha, oTIPOS_COMPROBANTE_RECEPCION.SELECT_DESCRIPCION(tipo_comprobante) & " " & letra, letra, numero1, numero2, numero_proveedor, Integer.MinValue, tipo_documento, numero_documento, nombre, Integer.MinValue, descripcion, Short.MinValue, Integer.MinValue, dsASIENTOS_STOCK)
        End If
    End Sub

    ''' <summary>
    ''' Records invoicing on one receipt line, identified by REGISTRO and RENGLON, inside trs. The
    ''' given amount replaces the stored CANTIDAD_FACTURADO rather than adding to it. If no line
    ''' matches, nothing changes and no error is raised.
    ''' </summary>
    Public Shared Sub UPDATE_COMPRAS_RECEPCION_ITEMS_FACTURADO(trs As SqlTransaction, registro As Integer, renglon As Short, cantidad_facturado As Decimal, letra_factura As String, numero1_factura As Short, numero2_factura As Integer, observaciones As String)
        Dim sql As String = "UPDATE COMPRAS_RECEPCION_ITEMS SET CANTIDAD_FACTURADO = @CANTIDAD_FACTURADO, LETRA_FACTURA = @LETRA_FACTURA, NUMERO1_FACTURA = @NUMERO1_FACTURA, NUMERO2_FACTURA = @NUMERO2_FACTURA, OBSERVACIONES = @OBSERVACIONES WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon

        Using cmd As SqlCommand = New SqlCommand(sql, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@CANTIDAD_FACTURADO", cantidad_facturado)
            cmd.Parameters.AddWithValue("@LETRA_FACTURA", letra_factura)
            ' Short.MinValue for the first invoice number and Integer.MinValue for the second
            ' (next line) are stored as NULL.
            If numero1_factura <> Short.MinValue Then
                cmd.Parameters.AddWithValue("@NUMERO1_FACTURA", numero1_factura)
            Else
                cmd.Parameters.AddWithValue("@NUMERO1_FACTURA", DBNull.Value)
            End If
            If numero2_factura <> Integer.MinValue Then cmd.Parameters.AddWithValue("@NUMERO2_FACTURA", numero2_factura) Else cmd.Parameters.AddWithValue("@NUMERO2_FACTURA", DBNull.Value)
            ' Observations are stored in upper case.
            cmd.Parameters.AddWithValue("@OBSERVACIONES", UCase(observaciones))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Like the single-value getters below, it opens its own connection and expects the receipt to
    ''' exist. The byte read with CByte is widened into the enum.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_RECEPCION_TIPO_COMPROBANTE(registro As Integer) As TiposComprobanteRecepcionEnum
        Dim resultado As TiposComprobanteRecepcionEnum
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT TIPO_COMPROBANTE FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = CByte(dr(0))
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COMPRAS_RECEPCION_TIPO_DOCUMENTO(registro As Integer) As Short
        Dim resultado As Short
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT TIPO_DOCUMENTO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = CShort(dr(0))
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Example: NUMERO1 3 and NUMERO2 1542 give "0003-00001542". A value wider than its mask is
    ''' printed in full and not truncated.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_RECEPCION_NUMERO(registro As Integer) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO1, NUMERO2 FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = Format(dr("numero1"), "0000") & "-" & Format(dr("numero2"), "00000000")
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COMPRAS_RECEPCION_TIPO_FORMA_EMISION(registro As Integer) As Short
        Dim resultado As Short
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT TIPO_TIPO_FORMA_EMISION FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = CShort(dr(0))
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COMPRAS_RECEPCION_DESCRIPCION(registro As Integer) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT DESCRIPCION FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                ' A NULL DESCRIPCION comes back as an empty string, because DBNull.ToString
                ' returns one.
                resultado = dr(0).ToString
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_TOTAL(registro As Integer) As Decimal
        Dim resultado As Decimal
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT IMPORTE_TOTAL FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = CDec(dr(0))
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_LETRA(registro As Integer) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT LETRA FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = dr(0).ToString
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' NUMERO1 is stored as INT but returned as Short. Convert.ToInt16 throws OverflowException
    ''' above 32767 or below -32768.
    ''' </summary>
    Public Shared Function SELECT_NUMERO1(registro As Integer) As Short
        Dim resultado As Short
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO1 FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = Convert.ToInt16(dr(0))
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_NUMERO2(registro As Integer) As Integer
        Dim resultado As Integer
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO2 FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = Convert.ToInt32(dr(0))
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_FECHA(registro As Integer) As Date
        Dim resultado As Date
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT FECHA FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = CDate(dr(0))
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_FECHA_RECEPCION(registro As Integer) As Date
        Dim resultado As Date
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT FECHA_RECEPCION FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = CDate(dr(0))
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Returns the highest REGISTRO in use, or 0. MAX over no rows still yields one row holding
    ''' NULL, so for a REGISTRO_CUIT without receipts it is the NULL branch that gives 0. No lock is
    ''' taken, unlike the numbering read inside INSERT.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_RECEPCION_MAX_REGISTRO() As Integer
        Dim resultado As Integer
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT MAX(REGISTRO) FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr(0)) Then
                        resultado = CInt(dr(0))
                    Else
                        resultado = 0
                    End If
                Else
                    resultado = 0
                End If
                dr.Close()
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Highest NUMERO2 for one NUMERO1, LETRA and TIPO_COMPROBANTE within the REGISTRO_CUIT, or 0
    ''' when there is none. A Nothing letra is matched as the empty string. Example: if numbers 1 to
    ''' 17 exist for that combination, it returns 17. Annulled receipts are included.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_RECEPCION_MAX_NUMERO2(punto_venta As Integer, letra As String, tipo_comprobante As Short) As Long
        Dim resultado As Long
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT MAX(NUMERO2) FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO1 = " & punto_venta & " AND LETRA = @LETRA AND TIPO_COMPROBANTE = " & tipo_comprobante, cn)
                cmd.Parameters.AddWithValue("@LETRA", If(letra, ""))
                Dim dr As SqlDataReader = cmd.ExecuteReader
                If dr.Read Then
                    If Not IsDBNull(dr(0)) Then
                        resultado = CLng(dr(0))
                    Else
                        resultado = 0
                    End If
                Else
                    resultado = 0
                End If
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' A NULL supplier is returned as Integer.MinValue, the same sentinel that INSERT and UPDATE
    ''' accept for no supplier.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_RECEPCION_NUMERO_PROVEEDOR(registro As Integer) As Integer
        Dim resultado As Integer
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO_PROVEEDOR FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()

                If Not IsDBNull(dr(0)) Then
                    resultado = CInt(dr(0))
                Else
                    resultado = Integer.MinValue
                End If
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' The text getters from here down return an empty string for a NULL column, because
    ''' DBNull.ToString returns one.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_RECEPCION_NOMBRE(registro As Integer) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT NOMBRE FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = dr(0).ToString
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COMPRAS_RECEPCION_CALLE(registro As Integer) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT CALLE FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = dr(0).ToString
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COMPRAS_RECEPCION_NUMERO_CASA(registro As Integer) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO_CASA FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = dr(0).ToString
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COMPRAS_RECEPCION_PISO(registro As Integer) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT PISO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = dr(0).ToString
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COMPRAS_RECEPCION_DPTO(registro As Integer) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT DPTO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = dr(0).ToString
            End Using
        End Using
        Return resultado
    End Function

    Public Shared Function SELECT_COMPRAS_RECEPCION_NUMERO_DOCUMENTO(registro As Integer) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT NUMERO_DOCUMENTO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                Dim dr As SqlDataReader = cmd.ExecuteReader
                dr.Read()
                resultado = dr(0).ToString
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Counts every receipt of the REGISTRO_CUIT, annulled ones included, since ANULADO is not
    ''' filtered.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_RECEPCION_COUNT() As Integer
        Dim resultado As Integer
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT, cn)
                resultado = CInt(cmd.ExecuteScalar())
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' When no line matches, ExecuteScalar returns Nothing and CStr passes Nothing through. A NULL
    ''' CODIGO arrives as DBNull, and CStr throws on it.
    ''' </summary>
    Public Shared Function SELECT_COMPRAS_RECEPCION_ITEMS_CODIGO(registro As Integer, renglon As Short) As String
        Dim resultado As String
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT CODIGO FROM COMPRAS_RECEPCION_ITEMS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro & " AND RENGLON = " & renglon, cn)
                resultado = CStr(cmd.ExecuteScalar())
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Detects a receipt number already in use for this type, NUMERO1 and NUMERO2 within the
    ''' REGISTRO_CUIT. LETRA and ANULADO are not part of the test, so annulled receipts still count
    ''' as existing.
    ''' </summary>
    Public Shared Function EXISTE(tipo_comprobante As Short, numero1 As Integer, numero2 As Long) As Boolean
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIPO_COMPROBANTE = " & tipo_comprobante & " AND NUMERO1 = " & numero1 & " AND NUMERO2 = " & numero2, cn)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Removes the stock entry first, then the header, the items and the order links, all on trs so
    ''' they commit or roll back together. A REGISTRO that does not exist matches no rows in any of
    ''' these statements, and they raise no error.
    ''' </summary>
    Public Shared Sub DELETE(trs As SqlTransaction, registro As Integer)
        Dim registro_asiento_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(TiposMovimientosStockENUM.RecepcionCompra, mDB.P_NUMERO_LOCAL, registro)
        If (registro_asiento_stock <> 0) Then Call oASIENTOS_STOCK.DELETE(trs, mDB.P_NUMERO_LOCAL, registro_asiento_stock)

        Using cmd As SqlCommand = New SqlCommand("DELETE FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        Using cmd As SqlCommand = New SqlCommand("DELETE FROM COMPRAS_RECEPCION_ITEMS WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using
        Call oCOMPRAS_RECEPCION_ORDENES_COMPRA.DELETE(trs, registro)
    End Sub

    ''' <summary>
    ''' True when any receipt of this REGISTRO_CUIT names the supplier, annulled ones included.
    ''' Integer.MinValue matches nothing written by INSERT or UPDATE, because those store NULL for
    ''' no supplier.
    ''' </summary>
    Public Shared Function EXISTE_PROVEEDOR(numero_proveedor As Integer) As Boolean
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT COUNT(*) FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND NUMERO_PROVEEDOR = " & numero_proveedor, cn)
                If CLng(cmd.ExecuteScalar) > 0 Then
                    Return True
                Else
                    Return False
                End If
            End Using
        End Using
    End Function

    ''' <summary>
    ''' A missing receipt makes ExecuteScalar return Nothing, and CBool(Nothing) gives False. INSERT
    ''' always stores False, so a stored NULL does not come from this class.
    ''' </summary>
    Public Shared Function SELECT_ANULADO(registro As Integer) As Boolean
        Dim resultado As Boolean
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT ANULADO FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro, cn)
                resultado = CBool(cmd.ExecuteScalar)
            End Using
        End Using
        Return resultado
    End Function

    ''' <summary>
    ''' Marks the receipt annulled with today's date, time part zero, then calls
    ''' REVERTIR_IMPUTACION_ORDENES_COMPRA on the same trs. Items and the stock entry are not
    ''' changed by this method.
    ''' </summary>
    Public Shared Sub UPDATE_ANULAR(trs As SqlTransaction, registro As Integer)
        Dim sSQL As String = "UPDATE COMPRAS_RECEPCION SET ANULADO = 1, FECHA_ANULADO = @FECHA_ANULADO WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro

        Using cmd As SqlCommand = New SqlCommand(sSQL, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@FECHA_ANULADO", Date.Today)
            cmd.ExecuteNonQuery()
        End Using

        oCOMPRAS_RECEPCION_ORDENES_COMPRA.REVERTIR_IMPUTACION_ORDENES_COMPRA(trs, registro)
    End Sub

    ''' <summary>
    ''' Counterpart of UPDATE_ANULAR: it clears ANULADO and FECHA_ANULADO, then calls
    ''' APLICAR_IMPUTACION_COMPRAS_ORDENES_COMPRA on the same trs, so both steps commit or roll back
    ''' together.
    ''' </summary>
    Public Shared Sub UPDATE_REVERTIR_ANULAR(trs As SqlTransaction, registro As Integer)
        Dim sSQL As String = "UPDATE COMPRAS_RECEPCION SET ANULADO = 0, FECHA_ANULADO = NULL WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & registro

        Using cmd As SqlCommand = New SqlCommand(sSQL, trs.Connection, trs)
            cmd.ExecuteNonQuery()
        End Using

        oCOMPRAS_RECEPCION_ORDENES_COMPRA.APLICAR_IMPUTACION_COMPRAS_ORDENES_COMPRA(trs, registro)
    End Sub

    ''' <summary>
    ''' The only getter that passes the key as parameters. A missing receipt makes ExecuteScalar
    ''' return Nothing, which CByte turns into 0. A stored NULL arrives as DBNull and makes CByte
    ''' throw.
    ''' </summary>
    Public Shared Function SELECT_TIPO_CONTROL_FACTURACION(registro As Integer) As TiposControlFacturacionRemitoENUM
        Dim resultado As TiposControlFacturacionRemitoENUM
        Using cn As SqlConnection = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cn.Open()
            Using cmd As SqlCommand = New SqlCommand("SELECT TIPO_CONTROL_FACTURACION FROM COMPRAS_RECEPCION WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO", cn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                resultado = CByte(cmd.ExecuteScalar)
            End Using
        End Using
        Return resultado
    End Function

End Class
