' Defines the SQL and the commands for invoice line rows in VENTAS_FACTURAS_ITEMS, scoped to the
' company in mDB.REGISTRO_CUIT. Each row is keyed by local number, invoice number (REGISTRO) and
' line number (RENGLON). The SQL property picks one of two inner queries, either amounts converted
' by the invoice's exchange rate or raw amounts, filters them by currency, and wraps the result
' with the activity description. Writes take the caller's SqlTransaction, so they commit or roll
' back with it. Single-value reads open their own connection and run outside any caller
' transaction. INSERT_FROM_COLA copies queued lines from COLA_VENTAS_FACTURAS_ITEMS under a new
' invoice number.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports TelvoRo.mTiposGeneral

Public Class oVENTAS_FACTURAS_ITEMS
   ''' <summary>
   ''' Multiplies every IMPORTE_* column by the header's COTIZACION_MONEDA to give local-currency
   ''' amounts, and keeps the original column names as aliases so readers use the same names for
   ''' either variant. PRECIO, PRECIO_NETO and the other unit prices are returned unconverted.
   ''' TIPO_ITEM_STOCK is not in this column list, so it is present only in the raw variant. The
   ''' join to VENTAS_FACTURAS provides the rate and the TIPO_MONEDA used by the WHERE that SQL
   ''' appends.
   ''' </summary>
   Public Shared SQL_VENTAS_FACTURAS_ITEMS_MONEDA_LOCAL As String =
               "SELECT        
         dbo.VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT, 
         dbo.VENTAS_FACTURAS_ITEMS.REGISTRO, 
         dbo.VENTAS_FACTURAS_ITEMS.RENGLON, 
         dbo.VENTAS_FACTURAS_ITEMS.CODIGO, 
         dbo.VENTAS_FACTURAS_ITEMS.DESCRIPCION, 
         dbo.VENTAS_FACTURAS_ITEMS.TIPO_UNIDAD_MEDIDA, 
         dbo.VENTAS_FACTURAS_ITEMS.UNIDAD_MEDIDA, 
         dbo.VENTAS_FACTURAS_ITEMS.CANTIDAD, 
         dbo.VENTAS_FACTURAS_ITEMS.PRECIO, 
         dbo.VENTAS_FACTURAS_ITEMS.PRECIO_NETO, 
         dbo.VENTAS_FACTURAS_ITEMS.PORCENTAJE_BONIFICACION, 
         dbo.VENTAS_FACTURAS_ITEMS.TIPO_PORCENTAJE_IVA, 
         dbo.VENTAS_FACTURAS_ITEMS.PORCENTAJE_IVA, 
         dbo.VENTAS_FACTURAS_ITEMS.CANTIDAD_REMITIDO, 
         dbo.VENTAS_FACTURAS_ITEMS.CANTIDAD_ANULADO, 
         dbo.VENTAS_FACTURAS_ITEMS.CODIGO_ACTIVIDAD, 
         dbo.VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL, 
         dbo.VENTAS_FACTURAS_ITEMS.PORCENTAJE_IMPUESTO_INTERNO, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPUESTO_TH, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPUESTO_INTERNO_FIJO, 
         dbo.VENTAS_FACTURAS_ITEMS.PRECIO_COMPRA, 
         dbo.VENTAS_FACTURAS_ITEMS.FECHA_PRECIO_COMPRA, 
         dbo.VENTAS_FACTURAS_ITEMS.BULTO, 
         dbo.VENTAS_FACTURAS_ITEMS.PRECIO_TABLA_ITEMS, 
         dbo.VENTAS_FACTURAS_ITEMS.NUMERO_LOTE, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_BONIFICACION * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_BONIFICACION, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_DESCUENTO * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_DESCUENTO, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_GRAVADO * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_GRAVADO, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_EXENTO * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_EXENTO, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_NO_GRAVADO * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_NO_GRAVADO, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_IVA * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_IVA, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTOS_INTERNOS * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_IMPUESTOS_INTERNOS, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_TOTAL * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_TOTAL, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTO_ICLYGN * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_IMPUESTO_ICLYGN, 
         dbo.VENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTO_TH * dbo.VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_IMPUESTO_TH
         FROM VENTAS_FACTURAS_ITEMS 
         INNER JOIN
         dbo.VENTAS_FACTURAS ON 
         dbo.VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = dbo.VENTAS_FACTURAS.REGISTRO_CUIT AND 
         dbo.VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL = dbo.VENTAS_FACTURAS.NUMERO_LOCAL AND
         dbo.VENTAS_FACTURAS_ITEMS.REGISTRO = dbo.VENTAS_FACTURAS.REGISTRO
         "

   ''' <summary>
   ''' Returns the line columns exactly as stored, in the invoice's own currency. The join exists
   ''' only so the appended currency filter can test VENTAS_FACTURAS.TIPO_MONEDA.
   ''' </summary>
   Private Shared SQL_VENTAS_FACTURAS_ITEMS_MONEDA_UNIDADES As String =
               "
         SELECT 
         VENTAS_FACTURAS_ITEMS.* 
         FROM VENTAS_FACTURAS_ITEMS
         INNER JOIN
         VENTAS_FACTURAS ON 
         VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND 
         VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL = VENTAS_FACTURAS.NUMERO_LOCAL AND
         VENTAS_FACTURAS_ITEMS.REGISTRO = VENTAS_FACTURAS.REGISTRO
         "
   ''' <summary>
   ''' Uses a LEFT JOIN to TABLA_ACTIVIDADES, so lines with no matching activity code are kept with
   ''' a NULL DESCRIPCION_ACTIVIDAD. No currency filter or conversion is applied here.
   ''' </summary>
   Public Shared SQL_MULTIHOJAS As String = "SELECT 
                                             VENTAS_FACTURAS_ITEMS.*,
                                             VENTAS_FACTURAS.REGISTRO_PRIMER_EJEMPLAR,
                                             TABLA_ACTIVIDADES.DESCRIPCION AS DESCRIPCION_ACTIVIDAD
                                             FROM VENTAS_FACTURAS_ITEMS 
                                             INNER JOIN VENTAS_FACTURAS ON
                                             VENTAS_FACTURAS.REGISTRO_CUIT = VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND 
                                             VENTAS_FACTURAS.NUMERO_LOCAL = VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL AND 
                                             VENTAS_FACTURAS.REGISTRO = VENTAS_FACTURAS_ITEMS.REGISTRO
                                             LEFT JOIN TABLA_ACTIVIDADES ON 
                                             TABLA_ACTIVIDADES.REGISTRO_CUIT = VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND
                                             TABLA_ACTIVIDADES.CODIGO = VENTAS_FACTURAS_ITEMS.CODIGO_ACTIVIDAD"

   ''' <summary>
   ''' Builds the item query for a conversion mode and a pair of currency switches. If both switches
   ''' are False, the filter matches no rows.
   ''' </summary>
   Public Shared ReadOnly Property SQL(ByVal tipo As TiposConversionMonetariaENUM, ByVal moneda_local As Boolean, ByVal moneda_extranjera As Boolean) As String
      Get
         ' The switches become constant tests, and AND binds tighter than OR. Example:
         ' moneda_local=True, moneda_extranjera=False gives "TIPO_MONEDA = 1 AND (1 = 1) OR
         ' TIPO_MONEDA <> 1 AND (1 = 0)", which keeps only TIPO_MONEDA 1 invoices.
         Dim condicion_moneda As String = "VENTAS_FACTURAS.TIPO_MONEDA = 1 AND (1 = " & IIf(moneda_local, "1", "0").ToString & ")" & _
                                          " OR VENTAS_FACTURAS.TIPO_MONEDA <> 1 AND (1 = " & IIf(moneda_extranjera, "1", "0").ToString & ")"
         Dim sql_moneda As String
         ' Only MonedaLocal gets the converted amounts. Any other enum value falls through to the
         ' raw-units query.
         If tipo = TiposConversionMonetariaENUM.MonedaLocal Then
            sql_moneda = SQL_VENTAS_FACTURAS_ITEMS_MONEDA_LOCAL & " WHERE " & condicion_moneda
         Else
            sql_moneda = SQL_VENTAS_FACTURAS_ITEMS_MONEDA_UNIDADES & " WHERE " & condicion_moneda
         End If

         ' The chosen query becomes a derived table that reuses the name VENTAS_FACTURAS_ITEMS, so
         ' the outer joins and column references read the same for both variants. Because the join
         ' to TABLA_ACTIVIDADES is INNER, lines whose CODIGO_ACTIVIDAD has no match, or is NULL,
         ' are dropped from the result.
         Dim sql_items As String = "SELECT 
              VENTAS_FACTURAS_ITEMS.*,
              TABLA_ACTIVIDADES.DESCRIPCION AS DESCRIPCION_ACTIVIDAD
              FROM (" & sql_moneda & ") AS VENTAS_FACTURAS_ITEMS
              INNER JOIN TABLA_ACTIVIDADES ON 
              TABLA_ACTIVIDADES.REGISTRO_CUIT = VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND
              TABLA_ACTIVIDADES.CODIGO = VENTAS_FACTURAS_ITEMS.CODIGO_ACTIVIDAD 
              INNER JOIN VENTAS_FACTURAS ON
              VENTAS_FACTURAS.REGISTRO_CUIT = VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND 
              VENTAS_FACTURAS.NUMERO_LOCAL = VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL AND 
              VENTAS_FACTURAS.REGISTRO = VENTAS_FACTURAS_ITEMS.REGISTRO"

         Return sql_items
      End Get

   End Property

   ''' <summary>
   ''' Creates the table and an index inside the caller's transaction. The two statements run in
   ''' order because the index needs the table. Running this when the table already exists makes the
   ''' first ExecuteNonQuery throw.
   ''' </summary>
   Public Shared Sub [CREATE](ByVal trs As SqlClient.SqlTransaction)
      ' The primary key is (NUMERO_LOCAL, REGISTRO_CUIT, REGISTRO, RENGLON), so two lines of one
      ' invoice can't share a RENGLON. Inserting a duplicate fails on this constraint.
      Dim sql_create As String = "CREATE TABLE VENTAS_FACTURAS_ITEMS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INTEGER NOT NULL, RENGLON SMALLINT, CODIGO NVARCHAR(12), DESCRIPCION NVARCHAR(255), TIPO_UNIDAD_MEDIDA SMALLINT, UNIDAD_MEDIDA NVARCHAR(30), CANTIDAD FLOAT, PRECIO FLOAT, PRECIO_NETO MONEY, PRECIO_TABLA_ITEMS MONEY, PORCENTAJE_BONIFICACION REAL, TIPO_PORCENTAJE_IVA TINYINT, PORCENTAJE_IVA REAL, PORCENTAJE_IMPUESTO_INTERNO REAL, IMPUESTO_INTERNO_FIJO REAL, IMPUESTO_ICLYGN REAL, IMPUESTO_TH REAL, IMPORTE_BONIFICACION MONEY, IMPORTE_DESCUENTO MONEY, IMPORTE_GRAVADO MONEY, IMPORTE_EXENTO MONEY, IMPORTE_NO_GRAVADO MONEY, IMPORTE_IVA MONEY, IMPORTE_IMPUESTOS_INTERNOS MONEY, IMPORTE_IMPUESTO_ICLYGN MONEY, IMPORTE_IMPUESTO_TH MONEY, IMPORTE_TOTAL MONEY, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO MONEY, CANTIDAD_REMITIDO FLOAT, CANTIDAD_ANULADO FLOAT, CODIGO_ACTIVIDAD NVARCHAR(10), PRECIO_COMPRA MONEY, FECHA_PRECIO_COMPRA DATETIME, BULTO BIT, NUMERO_LOTE NVARCHAR(12), TIPO_ITEM_STOCK NVARCHAR(50), CONSTRAINT PK_VENTAS_FACTURAS_ITEMS PRIMARY KEY (NUMERO_LOCAL, REGISTRO_CUIT, REGISTRO, RENGLON))"
      Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql_create, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' This secondary index is on CODIGO alone, the column that UPDATE_CODIGO_ITEM filters on
      ' together with REGISTRO_CUIT.
      Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand("CREATE INDEX IX_VENTAS_FACTURAS_ITEMS ON VENTAS_FACTURAS_ITEMS (CODIGO)",
                                                                    trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Inserts one invoice line in the caller's transaction. The company key is not a parameter; it
   ''' always comes from mDB.REGISTRO_CUIT.
   ''' </summary>
   Public Shared Sub [INSERT](ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Short, ByVal registro As Integer, ByVal renglon As Short,
                                          ByVal codigo As String, ByVal descripcion As String, ByVal tipo_unidad_medida As Short, ByVal unidad_medida As String,
                                          ByVal cantidad As Decimal, ByVal precio As Decimal, ByVal precio_neto As Decimal, ByVal precio_tabla_items As Decimal, ByVal porcentaje_bonificacion As Decimal, ByVal tipo_porcentaje_iva As TiposPorcentajeIvaENUM,
                                          ByVal porcentaje_iva As Decimal, ByVal porcentaje_impuesto_interno As Decimal,
                                          ByVal impuesto_interno_fijo As Decimal, ByVal impuesto_iclygn As Decimal, ByVal impuesto_th As Decimal, ByVal importe_bonificacion As Decimal,
                                          ByVal importe_descuento As Decimal, ByVal importe_gravado As Decimal, ByVal importe_exento As Decimal,
                                          ByVal importe_no_gravado As Decimal, ByVal importe_iva As Decimal,
                                          ByVal importe_impuestos_internos As Decimal, ByVal importe_impuesto_iclygn As Decimal, ByVal importe_impuesto_th As Decimal, ByVal importe_total As Decimal,
                                          ByVal importe_percepcion_iva_no_categorizado As Decimal, ByVal cantidad_remitido As Decimal, ByVal cantidad_anulado As Decimal, ByVal codigo_actividad As String, ByVal precio_costo As Decimal, ByVal fecha_precio_compra As Date, ByVal bulto As Boolean, ByVal numero_lote As String, ByVal tipo_item_stock As String)

      Dim sql_insert As String = "INSERT INTO VENTAS_FACTURAS_ITEMS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, CODIGO, DESCRIPCION, TIPO_UNIDAD_MEDIDA, UNIDAD_MEDIDA, CANTIDAD, PRECIO, PRECIO_NETO, PRECIO_TABLA_ITEMS, PORCENTAJE_BONIFICACION, TIPO_PORCENTAJE_IVA, PORCENTAJE_IVA, PORCENTAJE_IMPUESTO_INTERNO, IMPUESTO_INTERNO_FIJO, IMPUESTO_ICLYGN, IMPUESTO_TH, IMPORTE_BONIFICACION, IMPORTE_DESCUENTO, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_TOTAL, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, CANTIDAD_REMITIDO, CANTIDAD_ANULADO, CODIGO_ACTIVIDAD, PRECIO_COMPRA, FECHA_PRECIO_COMPRA, BULTO, NUMERO_LOTE,TIPO_ITEM_STOCK) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @CODIGO, @DESCRIPCION, @TIPO_UNIDAD_MEDIDA, @UNIDAD_MEDIDA, @CANTIDAD, @PRECIO, @PRECIO_NETO, @PRECIO_TABLA_ITEMS, @PORCENTAJE_BONIFICACION, @TIPO_PORCENTAJE_IVA, @PORCENTAJE_IVA, @PORCENTAJE_IMPUESTO_INTERNO, @IMPUESTO_INTERNO_FIJO, @IMPUESTO_ICLYGN, @IMPUESTO_TH, @IMPORTE_BONIFICACION, @IMPORTE_DESCUENTO, @IMPORTE_GRAVADO, @IMPORTE_EXENTO, @IMPORTE_NO_GRAVADO, @IMPORTE_IVA, @IMPORTE_IMPUESTOS_INTERNOS, @IMPORTE_IMPUESTO_ICLYGN, @IMPORTE_IMPUESTO_TH, @IMPORTE_TOTAL, @IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, @CANTIDAD_REMITIDO, @CANTIDAD_ANULADO, @CODIGO_ACTIVIDAD, @PRECIO_COMPRA, @FECHA_PRECIO_COMPRA, @BULTO, @NUMERO_LOTE,@TIPO_ITEM_STOCK)"
      Using cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sql_insert, trs.Connection, trs)

         ' Every statement in this class scopes by mDB.REGISTRO_CUIT, so rows of other companies
         ' in the same table are never touched.
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@RENGLON", renglon)

         ' An empty codigo is stored as NULL instead of an empty string.
         If codigo <> "" Then
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
         Else
            cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         ' Short.MinValue acts as the "no unit type" marker and is stored as NULL.
         If tipo_unidad_medida <> Short.MinValue Then
            cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", tipo_unidad_medida)
         Else
            cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", unidad_medida)
         cmd.Parameters.AddWithValue("@CANTIDAD", cantidad)
         cmd.Parameters.AddWithValue("@PRECIO", precio)
         cmd.Parameters.AddWithValue("@PRECIO_NETO", precio_neto)
         cmd.Parameters.AddWithValue("@PRECIO_TABLA_ITEMS", precio_tabla_items)
         cmd.Parameters.AddWithValue("@PORCENTAJE_BONIFICACION", porcentaje_bonificacion)
         cmd.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", tipo_porcentaje_iva)
         cmd.Parameters.AddWithValue("@PORCENTAJE_IVA", porcentaje_iva)
         cmd.Parameters.AddWithValue("@PORCENTAJE_IMPUESTO_INTERNO", porcentaje_impuesto_interno)
         cmd.Parameters.AddWithValue("@IMPUESTO_INTERNO_FIJO", impuesto_interno_fijo)
         cmd.Parameters.AddWithValue("@IMPUESTO_ICLYGN", impuesto_iclygn)
         cmd.Parameters.AddWithValue("@IMPUESTO_TH", impuesto_th)
         cmd.Parameters.AddWithValue("@IMPORTE_BONIFICACION", importe_bonificacion)
         cmd.Parameters.AddWithValue("@IMPORTE_DESCUENTO", importe_descuento)
         cmd.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado)
         cmd.Parameters.AddWithValue("@IMPORTE_EXENTO", importe_exento)
         cmd.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", importe_no_gravado)
         cmd.Parameters.AddWithValue("@IMPORTE_IVA", importe_iva)
         cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", importe_impuestos_internos)
         cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", importe_impuesto_iclygn)
         cmd.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", importe_impuesto_th)
         cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
         cmd.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO", importe_percepcion_iva_no_categorizado)
         cmd.Parameters.AddWithValue("@CANTIDAD_REMITIDO", cantidad_remitido)
         cmd.Parameters.AddWithValue("@CANTIDAD_ANULADO", cantidad_anulado)
         cmd.Parameters.AddWithValue("@CODIGO_ACTIVIDAD", codigo_actividad)
         ' The precio_costo argument fills the PRECIO_COMPRA column.
         cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_costo)
         ' A Date left at Nothing is 0001-01-01, which is below SQL Server's DATETIME minimum of
         ' 1753. Mapping it to NULL lets a missing purchase-price date be stored.
         If fecha_precio_compra <> Nothing Then
            cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", fecha_precio_compra)
         Else
            cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", DBNull.Value)
         End If

         cmd.Parameters.AddWithValue("@BULTO", bulto)
         cmd.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
         cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", tipo_item_stock)

         cmd.ExecuteNonQuery()

      End Using
   End Sub

   ''' <summary>
   ''' Despite the name, this adds nothing up: it reads the stored CANTIDAD_REMITIDO of the single
   ''' line identified by local, invoice and RENGLON for the current company. It runs on its own
   ''' connection, not in any caller transaction.
   ''' </summary>
   Public Shared Function SUMA_CANTIDAD_REMITIDO(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Int16) As Decimal
      Dim cantidad_remitido As Decimal

      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         Dim sql_select As String = "SELECT CANTIDAD_REMITIDO FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL" & _
                                 " AND REGISTRO = @REGISTRO AND RENGLON = @RENGLON"
         Using cmd As New SqlClient.SqlCommand(sql_select, cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' RENGLON is passed as Integer here, while the other methods pass the Short unchanged.
            ' SQL Server compares both against the SMALLINT column.
            cmd.Parameters.AddWithValue("@RENGLON", CInt(renglon))
            cantidad_remitido = CDec(cmd.ExecuteScalar)
         End Using
      End Using

      Return cantidad_remitido
   End Function

   ''' <summary>
   ''' Renames an item code on every invoice line of the current company, across all locals and
   ''' invoices, inside the caller's transaction. Lines whose CODIGO is NULL never match, because
   ''' equality with NULL is not true.
   ''' </summary>
   Public Shared Sub UPDATE_CODIGO_ITEM(ByVal trs As SqlClient.SqlTransaction, ByVal codigo_viejo As String, ByVal codigo_nuevo As String)
      Dim sql_update As String = "UPDATE VENTAS_FACTURAS_ITEMS SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO"
      Using cmd As New SqlClient.SqlCommand(sql_update, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
         cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Sets the activity code of one line. If the key matches no row, nothing changes and no error
   ''' is raised.
   ''' </summary>
   Public Shared Sub UPDATE_CODIGO_ACTIVIDAD(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short, ByVal codigo_actividad As String)
      Dim sql_update As String = "UPDATE 
                                   VENTAS_FACTURAS_ITEMS 
                                   SET CODIGO_ACTIVIDAD = @CODIGO_ACTIVIDAD 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                   REGISTRO = @REGISTRO AND
                                   RENGLON = @RENGLON"
      Using cmd As New SqlClient.SqlCommand(sql_update, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@RENGLON", renglon)
         cmd.Parameters.AddWithValue("@CODIGO_ACTIVIDAD", codigo_actividad)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Reads the activity code of one line through its own connection.
   ''' </summary>
   Public Shared Function SELECT_CODIGO_ACTIVIDAD(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String
      Dim codigo_actividad As String
      Using cnn = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
         cnn.Open()
         ' ISNULL turns a NULL column into an empty string, so callers get "" instead of a
         ' DBNull-derived value for lines without an activity.
         Using cmd As New SqlCommand("SELECT 
                                      ISNULL(CODIGO_ACTIVIDAD, '') 
                                      FROM VENTAS_FACTURAS_ITEMS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT And 
                                      NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                      REGISTRO = @REGISTRO AND
                                      RENGLON = @RENGLON", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            codigo_actividad = cmd.ExecuteScalar.ToString
         End Using
      End Using

      Return codigo_actividad
   End Function

   ''' <summary>
   ''' Sets both the purchase price and its date on one line. A Nothing date clears the column to
   ''' NULL, for the same DATETIME-range reason as in INSERT.
   ''' </summary>
   Public Shared Sub UPDATE_PRECIO_COMPRA(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Integer, ByVal precio_compra As Decimal, ByVal fecha_precio_compra As Date)
      Dim sql_update As String = "UPDATE VENTAS_FACTURAS_ITEMS SET VENTAS_FACTURAS_ITEMS.PRECIO_COMPRA = @PRECIO_COMPRA, VENTAS_FACTURAS_ITEMS.FECHA_PRECIO_COMPRA = @FECHA_PRECIO_COMPRA WHERE VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL = @NUMERO_LOCAL AND VENTAS_FACTURAS_ITEMS.REGISTRO = @REGISTRO AND VENTAS_FACTURAS_ITEMS.RENGLON = @RENGLON"
      Using cmd As New SqlClient.SqlCommand(sql_update, trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@RENGLON", renglon)
         If fecha_precio_compra <> Nothing Then
            cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", fecha_precio_compra)
         Else
            cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", DBNull.Value)
         End If
         ' Parameters bind by name, so adding @PRECIO_COMPRA after the date does not affect how
         ' the statement binds them.
         cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_compra)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

    ''' <summary>
    ''' This overload changes only PRECIO_COMPRA and leaves FECHA_PRECIO_COMPRA as it was.
    ''' </summary>
    Public Shared Sub UPDATE_PRECIO_COMPRA(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Integer, ByVal precio_compra As Decimal)
        Dim sql_update As String = "UPDATE VENTAS_FACTURAS_ITEMS SET VENTAS_FACTURAS_ITEMS.PRECIO_COMPRA = @PRECIO_COMPRA WHERE VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL = @NUMERO_LOCAL AND VENTAS_FACTURAS_ITEMS.REGISTRO = @REGISTRO AND VENTAS_FACTURAS_ITEMS.RENGLON = @RENGLON"
        Using cmd As New SqlClient.SqlCommand(sql_update, trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_compra)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Reads TIPO_ITEM_STOCK of one line on its own connection. There is no ISNULL here; a NULL
    ''' column comes back as DBNull, whose ToString gives an empty string.
    ''' </summary>
    Public Shared Function SELECT_TIPO_ITEM_STOCK(ByVal numero_local As Byte, ByVal registro As Integer, ByVal renglon As Short) As String
        Dim tipo_item_stock As String
        Using cnn = New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            cnn.Open()
            Using cmd As New SqlCommand("SELECT 
                                      TIPO_ITEM_STOCK 
                                      FROM VENTAS_FACTURAS_ITEMS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT And 
                                      NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                      REGISTRO = @REGISTRO AND
                                      RENGLON = @RENGLON", cnn)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd.Parameters.AddWithValue("@REGISTRO", registro)
                cmd.Parameters.AddWithValue("@RENGLON", renglon)
                tipo_item_stock = cmd.ExecuteScalar.ToString
            End Using
        End Using

        Return tipo_item_stock
    End Function

   ''' <summary>
   ''' Copies every queued line of queue invoice registro_cola, for the current company and
   ''' mDB.P_NUMERO_LOCAL, into this table as lines of invoice registro, all in the caller's
   ''' transaction. It returns registro unchanged.
   ''' </summary>
   Public Shared Function INSERT_FROM_COLA(ByVal trs As SqlClient.SqlTransaction, ByVal registro_cola As Integer, ByVal registro As Integer) As Integer

      Dim tb As New DataTable

      ' The adapter's command is given the transaction explicitly, since a command on a connection
      ' with an open transaction must join it.
      Using da As New SqlClient.SqlDataAdapter(
         "SELECT * FROM COLA_VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO",
         trs.Connection)
         da.SelectCommand.Transaction = trs
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro_cola)
         da.Fill(tb)
      End Using

      ' The column list is taken from the queue table itself, so any column added there must also
      ' exist here. Columns 0 to 2 are skipped and replaced by the three key columns, which
      ' assumes the queue table starts with those three.
      Dim sql_columnas As String = "REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, "
      For i As Integer = 3 To tb.Columns.Count - 1
         sql_columnas &= tb.Columns(i).ColumnName & ","
      Next

      ' Parameter names mirror the column names one for one. For example, a fourth column RENGLON
      ' gives the column entry "RENGLON," and the value entry "@RENGLON,".
      Dim sql_valores As String = "@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, "
      For j As Integer = 3 To tb.Columns.Count - 1
         sql_valores &= "@" & tb.Columns(j).ColumnName & ","
      Next

      ' Each loop leaves a trailing comma, which is cut here. If the queue table has only three
      ' columns, this instead cuts the comma after REGISTRO, leaving a valid three-column insert.
      sql_columnas = sql_columnas.Substring(0, sql_columnas.Length - 1)
      sql_valores = sql_valores.Substring(0, sql_valores.Length - 1)

      Dim sql_insert As String = "INSERT INTO VENTAS_FACTURAS_ITEMS (" & sql_columnas & ") VALUES (" & sql_valores & ")"

      Using cmd As New SqlClient.SqlCommand(sql_insert, trs.Connection, trs)
         ' The key values are set once and shared by all rows. The target local comes from
         ' mDB.P_NUMERO_LOCAL, and the invoice number from the new registro instead of the
         ' queue's.
         cmd.Parameters.AddWithValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("NUMERO_LOCAL", mDB.P_NUMERO_LOCAL)
         cmd.Parameters.AddWithValue("REGISTRO", registro)
         ' Every queued row is inserted, each with its own values. An empty queue result inserts
         ' nothing. DBNull values pass through and are stored as NULL.
         For Each fila As DataRow In tb.Rows
            For i As Integer = 3 To tb.Columns.Count - 1
               ' A command keeps its parameters between executions, so each row's values replace
               ' the previous row's. The first row finds nothing to remove.
               If cmd.Parameters.Contains("@" & tb.Columns(i).ColumnName) Then
                  cmd.Parameters.RemoveAt("@" & tb.Columns(i).ColumnName)
               End If
               cmd.Parameters.AddWithValue("@" & tb.Columns(i).ColumnName, fila(i))
            Next
            cmd.ExecuteNonQuery()
         Next
      End Using

      ' The caller gets back the same invoice number it passed in, not a count of inserted lines.
      Return registro
   End Function
End Class
