''' <summary>
''' Reads and writes the item rows of queued sales invoices in COLA_VENTAS_FACTURAS_ITEMS, where
''' each row is keyed by NUMERO_LOCAL, REGISTRO_CUIT, REGISTRO and RENGLON. Every statement fills
''' REGISTRO_CUIT from mDB.REGISTRO_CUIT rather than from a parameter, so all reads and writes are
''' confined to that value. Writers take a caller's SqlTransaction and run on its connection and
''' transaction. The single-value readers open their own connection from CADENA_CONEXION_SQLSERVER.
''' The SQL property builds item queries from the shared SELECT strings, choosing between amounts
''' converted by the invoice's COTIZACION_MONEDA and amounts as stored, then filtering by the
''' invoice's currency type.
''' </summary>
Public Class oCOLA_VENTAS_FACTURAS_ITEMS

      ''' <summary>
      ''' Item columns joined to their invoice, with every IMPORTE_* amount multiplied by
      ''' VENTAS_FACTURAS.COTIZACION_MONEDA and re-aliased to its own column name, so consumers read
      ''' converted values under the usual names. For example, IMPORTE_TOTAL 100 with
      ''' COTIZACION_MONEDA 350 comes back as 35000. Unit prices (PRECIO, PRECIO_NETO,
      ''' PRECIO_COMPRA, PRECIO_TABLA_ITEMS) and percentages are returned unconverted.
      ''' TIPO_ITEM_STOCK and IMPUESTO_ICLYGN are not in this column list, so this shape lacks them
      ''' while the stored-amounts shape has them. The string has no WHERE, and SQL appends one.
      ''' </summary>
      Public Shared SQL_COLA_VENTAS_FACTURAS_ITEMS_MONEDA_LOCAL As String = "SELECT        
         COLA_VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT, 
         COLA_VENTAS_FACTURAS_ITEMS.REGISTRO, 
         COLA_VENTAS_FACTURAS_ITEMS.RENGLON, 
         COLA_VENTAS_FACTURAS_ITEMS.CODIGO, 
         COLA_VENTAS_FACTURAS_ITEMS.DESCRIPCION, 
         COLA_VENTAS_FACTURAS_ITEMS.TIPO_UNIDAD_MEDIDA, 
         COLA_VENTAS_FACTURAS_ITEMS.UNIDAD_MEDIDA, 
         COLA_VENTAS_FACTURAS_ITEMS.CANTIDAD, 
         COLA_VENTAS_FACTURAS_ITEMS.PRECIO, 
         COLA_VENTAS_FACTURAS_ITEMS.PRECIO_NETO, 
         COLA_VENTAS_FACTURAS_ITEMS.PORCENTAJE_BONIFICACION, 
         COLA_VENTAS_FACTURAS_ITEMS.TIPO_PORCENTAJE_IVA, 
         COLA_VENTAS_FACTURAS_ITEMS.PORCENTAJE_IVA, 
         COLA_VENTAS_FACTURAS_ITEMS.CANTIDAD_REMITIDO, 
         COLA_VENTAS_FACTURAS_ITEMS.CANTIDAD_ANULADO, 
         COLA_VENTAS_FACTURAS_ITEMS.CODIGO_ACTIVIDAD, 
         COLA_VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL, 
         COLA_VENTAS_FACTURAS_ITEMS.PORCENTAJE_IMPUESTO_INTERNO, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPUESTO_TH, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPUESTO_INTERNO_FIJO, 
         COLA_VENTAS_FACTURAS_ITEMS.PRECIO_COMPRA, 
         COLA_VENTAS_FACTURAS_ITEMS.FECHA_PRECIO_COMPRA, 
         COLA_VENTAS_FACTURAS_ITEMS.BULTO, 
         COLA_VENTAS_FACTURAS_ITEMS.PRECIO_TABLA_ITEMS, 
         COLA_VENTAS_FACTURAS_ITEMS.NUMERO_LOTE, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_BONIFICACION * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_BONIFICACION, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_DESCUENTO * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_DESCUENTO, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_GRAVADO * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_GRAVADO, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_EXENTO * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_EXENTO, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_NO_GRAVADO * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_NO_GRAVADO, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_IVA * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_IVA, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTOS_INTERNOS * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_IMPUESTOS_INTERNOS, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_TOTAL * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_TOTAL, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTO_ICLYGN * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_IMPUESTO_ICLYGN, 
         COLA_VENTAS_FACTURAS_ITEMS.IMPORTE_IMPUESTO_TH * VENTAS_FACTURAS.COTIZACION_MONEDA AS IMPORTE_IMPUESTO_TH
         FROM COLA_VENTAS_FACTURAS_ITEMS 
         INNER JOIN
         VENTAS_FACTURAS ON 
         COLA_VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND 
         COLA_VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL = VENTAS_FACTURAS.NUMERO_LOCAL AND
         COLA_VENTAS_FACTURAS_ITEMS.REGISTRO = VENTAS_FACTURAS.REGISTRO
         "

      ''' <summary>
      ''' Same join as the converted query, but it returns every item column exactly as stored.
      ''' Amounts stay in the invoice's own currency, and the column set matches the table,
      ''' including TIPO_ITEM_STOCK. Only the SQL property uses it.
      ''' </summary>
      Private Shared SQL_COLA_VENTAS_FACTURAS_ITEMS_MONEDA_UNIDADES As String = "
         SELECT 
         COLA_VENTAS_FACTURAS_ITEMS.* 
         FROM COLA_VENTAS_FACTURAS_ITEMS
         INNER JOIN
         VENTAS_FACTURAS ON 
         COLA_VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND 
         COLA_VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL = VENTAS_FACTURAS.NUMERO_LOCAL AND
         COLA_VENTAS_FACTURAS_ITEMS.REGISTRO = VENTAS_FACTURAS.REGISTRO
         "

    ''' <summary>
    ''' Item rows with the invoice's REGISTRO_PRIMER_EJEMPLAR and the activity description, without
    ''' currency conversion or currency filter. Both joins are inner joins, so an item whose
    ''' CODIGO_ACTIVIDAD is NULL or has no TABLA_ACTIVIDADES row for the same REGISTRO_CUIT is left
    ''' out.
    ''' </summary>
    Public Shared SQL_MULTIHOJAS As String = "SELECT 
                                             COLA_VENTAS_FACTURAS_ITEMS.*,
                                             VENTAS_FACTURAS.REGISTRO_PRIMER_EJEMPLAR,
                                             TABLA_ACTIVIDADES.DESCRIPCION AS DESCRIPCION_ACTIVIDAD
                                             FROM COLA_VENTAS_FACTURAS_ITEMS 
                                             INNER JOIN VENTAS_FACTURAS ON
                                             VENTAS_FACTURAS.REGISTRO_CUIT = COLA_VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND 
                                             VENTAS_FACTURAS.NUMERO_LOCAL = COLA_VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL AND 
                                             VENTAS_FACTURAS.REGISTRO = COLA_VENTAS_FACTURAS_ITEMS.REGISTRO
                                             INNER JOIN TABLA_ACTIVIDADES ON 
                                             TABLA_ACTIVIDADES.REGISTRO_CUIT = COLA_VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND
                                             TABLA_ACTIVIDADES.CODIGO = COLA_VENTAS_FACTURAS_ITEMS.CODIGO_ACTIVIDAD"

''' <summary>
''' Builds the item query in two layers. The inner query picks converted or stored amounts and
''' applies the currency filter. The outer query wraps it under the alias
''' COLA_VENTAS_FACTURAS_ITEMS, so its column names still resolve, and adds DESCRIPCION_ACTIVIDAD.
''' The outer query joins TABLA_ACTIVIDADES and VENTAS_FACTURAS with inner joins and has no WHERE of
''' its own. Items without a matching activity are therefore dropped.
''' </summary>
Public Shared ReadOnly Property SQL(tipo As TiposConversionMonetariaENUM, moneda_local As Boolean, moneda_extranjera As Boolean) As String
   Get

         ' AND binds tighter than OR in T-SQL, so this reads as (local-currency invoice AND local
         ' flag) OR (other invoice AND foreign flag). With moneda_local True and moneda_extranjera
         ' False it becomes "... AND (1 = 1) OR ... AND (1 = 0)", keeping only TIPO_MONEDA = 1.
         ' With both flags False no row passes, and a NULL TIPO_MONEDA fails both branches.
         Dim where As String = "VENTAS_FACTURAS.TIPO_MONEDA = 1 AND (1 = " & IIf(moneda_local, "1", "0").ToString & ") OR VENTAS_FACTURAS.TIPO_MONEDA <> 1 AND (1 = " & IIf(moneda_extranjera, "1", "0").ToString & ")"

        Dim sql_items As String

        ' Only MonedaLocal gets converted amounts. Any other value of tipo falls to the
        ' stored-amounts query.
        If tipo = TiposConversionMonetariaENUM.MonedaLocal Then
            sql_items = SQL_COLA_VENTAS_FACTURAS_ITEMS_MONEDA_LOCAL & " WHERE " & where
        Else
            sql_items = SQL_COLA_VENTAS_FACTURAS_ITEMS_MONEDA_UNIDADES & " WHERE " & where
        End If


        ' The outer SELECT re-exposes every column of the derived table. The extra VENTAS_FACTURAS
        ' join contributes no selected column, but its inner join still requires a matching
        ' invoice.
        Dim str_sql As String = "SELECT 
              COLA_VENTAS_FACTURAS_ITEMS.*,
              TABLA_ACTIVIDADES.DESCRIPCION AS DESCRIPCION_ACTIVIDAD
              FROM (" & sql_items & ") AS COLA_VENTAS_FACTURAS_ITEMS
              INNER JOIN TABLA_ACTIVIDADES ON 
              TABLA_ACTIVIDADES.REGISTRO_CUIT = COLA_VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND
              TABLA_ACTIVIDADES.CODIGO = COLA_VENTAS_FACTURAS_ITEMS.CODIGO_ACTIVIDAD 
              INNER JOIN VENTAS_FACTURAS ON
              VENTAS_FACTURAS.REGISTRO_CUIT = COLA_VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT AND 
              VENTAS_FACTURAS.NUMERO_LOCAL = COLA_VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL AND 
              VENTAS_FACTURAS.REGISTRO = COLA_VENTAS_FACTURAS_ITEMS.REGISTRO"


         Return str_sql
      End Get
   End Property


   ''' <summary>
   ''' Creates the item table and its CODIGO index inside the caller's transaction. The two commands
   ''' must run in this order, because the index needs the table to exist first. Running it when the
   ''' table already exists makes the first command raise an SqlException.
   ''' </summary>
   Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)

      ' RENGLON is nullable in its column definition, but being part of the primary key makes it
      ' required. A second row with the same local, REGISTRO_CUIT, REGISTRO and RENGLON is
      ' rejected.
      Dim str_sql As String = "CREATE TABLE COLA_VENTAS_FACTURAS_ITEMS (REGISTRO_CUIT INTEGER NOT NULL, NUMERO_LOCAL TINYINT NOT NULL, REGISTRO INTEGER NOT NULL, RENGLON SMALLINT, CODIGO NVARCHAR(12), DESCRIPCION NVARCHAR(255), TIPO_UNIDAD_MEDIDA SMALLINT, UNIDAD_MEDIDA NVARCHAR(30), CANTIDAD FLOAT, PRECIO FLOAT, PRECIO_NETO MONEY, PRECIO_TABLA_ITEMS MONEY, PORCENTAJE_BONIFICACION REAL, TIPO_PORCENTAJE_IVA TINYINT, PORCENTAJE_IVA REAL, PORCENTAJE_IMPUESTO_INTERNO REAL, IMPUESTO_INTERNO_FIJO REAL, IMPUESTO_ICLYGN REAL, IMPUESTO_TH REAL, IMPORTE_BONIFICACION MONEY, IMPORTE_DESCUENTO MONEY, IMPORTE_GRAVADO MONEY, IMPORTE_EXENTO MONEY, IMPORTE_NO_GRAVADO MONEY, IMPORTE_IVA MONEY, IMPORTE_IMPUESTOS_INTERNOS MONEY, IMPORTE_IMPUESTO_ICLYGN MONEY, IMPORTE_IMPUESTO_TH MONEY, IMPORTE_TOTAL MONEY, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO MONEY, CANTIDAD_REMITIDO FLOAT, CANTIDAD_ANULADO FLOAT, CODIGO_ACTIVIDAD NVARCHAR(10), PRECIO_COMPRA MONEY, FECHA_PRECIO_COMPRA DATETIME, BULTO BIT, NUMERO_LOTE NVARCHAR(12), TIPO_ITEM_STOCK NVARCHAR(50), CONSTRAINT PK_COLA_VENTAS_FACTURAS_ITEMS PRIMARY KEY (NUMERO_LOCAL, REGISTRO_CUIT, REGISTRO, RENGLON))"

      Using cmd As New SqlClient.SqlCommand(str_sql, trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using

      ' Non-unique index on CODIGO. It supports lookups and renames by item code, such as
      ' UPDATE_CODIGO_ITEM, and allows the same code on many rows.
      Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_COLA_VENTAS_FACTURAS_ITEMS ON COLA_VENTAS_FACTURAS_ITEMS (CODIGO)", trs.Connection, trs)
         cmd.ExecuteNonQuery()
      End Using


   End Sub

   ''' <summary>
   ''' Inserts one item row in the caller's transaction, with all values bound as named parameters.
   ''' Three inputs act as "no value" markers and are stored as NULL: an empty codigo,
   ''' tipo_unidad_medida equal to Int16.MinValue, and a fecha_precio_compra left at its default.
   ''' The other strings and numbers are passed through as given.
   ''' </summary>
   Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction,
                            ByVal numero_local As Int16,
                            ByVal registro As Integer,
                            ByVal renglon As Int16,
                            ByVal codigo As String,
                            ByVal descripcion As String,
                            ByVal tipo_unidad_medida As Int16,
                            ByVal unidad_medida As String,
                            ByVal cantidad As Decimal,
                            ByVal precio As Decimal,
                            ByVal precio_neto As Decimal,
                            ByVal precio_tabla_items As Decimal,
                            ByVal porcentaje_bonificacion As Decimal,
                            ByVal tipo_porcentaje_iva As TiposPorcentajeIvaENUM,
                            ByVal porcentaje_iva As Decimal,
                            ByVal porcentaje_impuesto_interno As Decimal,
                            ByVal impuesto_interno_fijo As Decimal,
                            ByVal impuesto_iclygn As Decimal,
                            ByVal impuesto_th As Decimal,
                            ByVal importe_bonificacion As Decimal,
                            ByVal importe_descuento As Decimal,
                            ByVal importe_gravado As Decimal,
                            ByVal importe_exento As Decimal,
                            ByVal importe_no_gravado As Decimal,
                            ByVal importe_iva As Decimal,
                            ByVal importe_impuestos_internos As Decimal,
                            ByVal importe_impuesto_iclygn As Decimal,
                            ByVal importe_impuesto_th As Decimal,
                            ByVal importe_total As Decimal,
                            ByVal importe_percepcion_iva_no_categorizado As Decimal,
                            ByVal cantidad_remitido As Decimal,
                            ByVal cantidad_anulado As Decimal,
                            ByVal codigo_actividad As String,
                            ByVal precio_costo As Decimal,
                            ByVal fecha_precio_compra As DateTime,
                            ByVal bulto As Boolean,
                            ByVal numero_lote As String,
                            ByVal tipo_item_stock As String)

      Dim str_sql As String = "INSERT INTO COLA_VENTAS_FACTURAS_ITEMS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, CODIGO, DESCRIPCION, TIPO_UNIDAD_MEDIDA, UNIDAD_MEDIDA, CANTIDAD, PRECIO, PRECIO_NETO, PRECIO_TABLA_ITEMS, PORCENTAJE_BONIFICACION, TIPO_PORCENTAJE_IVA, PORCENTAJE_IVA, PORCENTAJE_IMPUESTO_INTERNO, IMPUESTO_INTERNO_FIJO, IMPUESTO_ICLYGN, IMPUESTO_TH, IMPORTE_BONIFICACION, IMPORTE_DESCUENTO, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_IVA, IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH, IMPORTE_TOTAL, IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, CANTIDAD_REMITIDO, CANTIDAD_ANULADO, CODIGO_ACTIVIDAD, PRECIO_COMPRA, FECHA_PRECIO_COMPRA, BULTO, NUMERO_LOTE,TIPO_ITEM_STOCK) VALUES (@REGISTRO_CUIT, @NUMERO_LOCAL, @REGISTRO, @RENGLON, @CODIGO, @DESCRIPCION, @TIPO_UNIDAD_MEDIDA, @UNIDAD_MEDIDA, @CANTIDAD, @PRECIO, @PRECIO_NETO, @PRECIO_TABLA_ITEMS, @PORCENTAJE_BONIFICACION, @TIPO_PORCENTAJE_IVA, @PORCENTAJE_IVA, @PORCENTAJE_IMPUESTO_INTERNO, @IMPUESTO_INTERNO_FIJO, @IMPUESTO_ICLYGN, @IMPUESTO_TH, @IMPORTE_BONIFICACION, @IMPORTE_DESCUENTO, @IMPORTE_GRAVADO, @IMPORTE_EXENTO, @IMPORTE_NO_GRAVADO, @IMPORTE_IVA, @IMPORTE_IMPUESTOS_INTERNOS, @IMPORTE_IMPUESTO_ICLYGN, @IMPORTE_IMPUESTO_TH, @IMPORTE_TOTAL, @IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, @CANTIDAD_REMITIDO, @CANTIDAD_ANULADO, @CODIGO_ACTIVIDAD, @PRECIO_COMPRA, @FECHA_PRECIO_COMPRA, @BULTO, @NUMERO_LOTE,@TIPO_ITEM_STOCK)"

      Using cmd As New SqlClient.SqlCommand(str_sql, trs.Connection, trs)
         ' REGISTRO_CUIT comes from mDB, not from the arguments, so the row always belongs to that
         ' value.
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@RENGLON", renglon)
         ' VB string comparison treats Nothing as equal to "", so both an empty and a Nothing
         ' codigo are stored as NULL.
         If codigo <> "" Then
            cmd.Parameters.AddWithValue("@CODIGO", codigo)
         Else
            cmd.Parameters.AddWithValue("@CODIGO", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
         ' Int16.MinValue is the marker for no unit type. For example, -32768 is written as NULL,
         ' while 0 is stored as 0.
         If tipo_unidad_medida <> Int16.MinValue Then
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
         ' The precio_costo argument is stored in the PRECIO_COMPRA column.
         cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_costo)
         ' Comparing a DateTime with Nothing compares it against DateTime.MinValue, so an unset
         ' date becomes NULL instead of a value SQL Server's DATETIME range cannot hold.
         If fecha_precio_compra <> Nothing Then
            cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", fecha_precio_compra)
         Else
            cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", DBNull.Value)
         End If
         cmd.Parameters.AddWithValue("@BULTO", bulto)
         cmd.Parameters.AddWithValue("@NUMERO_LOTE", numero_lote)
         cmd.Parameters.AddWithValue("@TIPO_ITEM_STOCK", tipo_item_stock)
         ' A repeated key raises an SqlException from the primary key, and the caller's
         ' transaction decides what is rolled back.
         cmd.ExecuteNonQuery()
      End Using


   End Sub

    ''' <summary>
    ''' Despite its name, it reads the CANTIDAD_REMITIDO of the single row with the given local,
    ''' registro and renglon, and does not add anything up.
    ''' </summary>
    Public Shared Function SUMA_CANTIDAD_REMITIDO(ByVal numero_local As Byte,
                                                  registro As Integer,
                                                  ByVal renglon As Short) As Decimal

        Dim cantidad As Decimal
        ' Uses its own connection, so it runs outside any transaction the caller holds and reads
        ' only what that connection can see.
        Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Dim str_Sql As String = "SELECT " & _
                         "CANTIDAD_REMITIDO " & _
                         "FROM " & _
                         "COLA_VENTAS_FACTURAS_ITEMS " & _
                         "WHERE " & _
                         "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                         "NUMERO_LOCAL = @NUMERO_LOCAL AND " & _
                         "REGISTRO = @REGISTRO AND " & _
                         "RENGLON = @RENGLON"

            Using cmd_Sql As New SqlClient.SqlCommand(str_Sql, cnn)
                cmd_Sql.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd_Sql.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
                cmd_Sql.Parameters.AddWithValue("@REGISTRO", registro)
                cmd_Sql.Parameters.AddWithValue("@RENGLON", renglon)
                ' When no row matches, ExecuteScalar returns Nothing and CDec turns it into 0. A
                ' stored NULL comes back as DBNull, and CDec raises InvalidCastException for it.
                cantidad = CDec(cmd_Sql.ExecuteScalar)
            End Using
        End Using
        Return cantidad

    End Function

    ''' <summary>
    ''' Renames an item code on every item row of the current REGISTRO_CUIT, across all locals and
    ''' invoices. Rows with a NULL CODIGO never match, and when no row has codigo_viejo nothing
    ''' changes and no error is raised.
    ''' </summary>
    Public Shared Sub UPDATE_CODIGO_ITEM(trs As SqlClient.SqlTransaction,
                                         ByVal codigo_viejo As String,
                                         ByVal codigo_nuevo As String)

         Using cmd As New SqlClient.SqlCommand("UPDATE COLA_VENTAS_FACTURAS_ITEMS SET CODIGO = @CODIGO_NUEVO WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO_VIEJO", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
            cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)
            cmd.ExecuteNonQuery()
         End Using


    End Sub

   ''' <summary>
   ''' Sets CODIGO_ACTIVIDAD on the one row identified by the full primary key. If no row matches,
   ''' the update affects nothing and raises no error. Changing the code can change whether the row
   ''' survives the TABLA_ACTIVIDADES inner joins in SQL and SQL_MULTIHOJAS.
   ''' </summary>
   Public Shared Sub UPDATE_CODIGO_ACTIVIDAD(trs As SqlClient.SqlTransaction,
                                             ByVal numero_local As Byte,
                                             ByVal registro As Integer,
                                                ByVal renglon As Short,
                                             ByVal codigo_actividad As String)

      Using cmd As New SqlClient.SqlCommand("UPDATE 
                                   COLA_VENTAS_FACTURAS_ITEMS 
                                   SET CODIGO_ACTIVIDAD = @CODIGO_ACTIVIDAD 
                                   WHERE 
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                   REGISTRO = @REGISTRO AND
                                   RENGLON = @RENGLON", trs.Connection, trs)

         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@RENGLON", renglon)
         cmd.Parameters.AddWithValue("@CODIGO_ACTIVIDAD", codigo_actividad)
         cmd.ExecuteNonQuery()
      End Using

   End Sub

   ''' <summary>
   ''' Reads one row's activity code on a separate connection. ISNULL turns a NULL code into an
   ''' empty string.
   ''' </summary>
   Public Shared Function SELECT_CODIGO_ACTIVIDAD(ByVal numero_local As Byte,
                                           ByVal registro As Integer,
                                           ByVal renglon As Short) As String

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT 
                                      ISNULL(CODIGO_ACTIVIDAD, '') 
                                      FROM COLA_VENTAS_FACTURAS_ITEMS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT And 
                                      NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                      REGISTRO = @REGISTRO AND
                                      RENGLON = @RENGLON", cnn)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' The row must exist. With no match, ExecuteScalar returns Nothing, and calling
            ' ToString on it raises NullReferenceException.
            Return cmd.ExecuteScalar.ToString
         End Using
      End Using
   End Function

    ''' <summary>
    ''' Updates both the purchase price and its date for one row in the caller's transaction.
    ''' renglon is an Integer here, unlike the Short used by the other lookups, and the server
    ''' compares it with the SMALLINT column.
    ''' </summary>
    Public Shared Sub UPDATE_PRECIO_COMPRA(trs As SqlClient.SqlTransaction,
                                           ByVal numero_local As Byte,
                                           ByVal registro As Integer,
                                           ByVal renglon As Integer,
                                           ByVal precio_compra As Decimal,
                                           ByVal fecha_precio_compra As Date)

         Using cmd As New SqlClient.SqlCommand("UPDATE COLA_VENTAS_FACTURAS_ITEMS SET COLA_VENTAS_FACTURAS_ITEMS.PRECIO_COMPRA = @PRECIO_COMPRA, COLA_VENTAS_FACTURAS_ITEMS.FECHA_PRECIO_COMPRA = @FECHA_PRECIO_COMPRA WHERE COLA_VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND COLA_VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL = @NUMERO_LOCAL AND COLA_VENTAS_FACTURAS_ITEMS.REGISTRO = @REGISTRO AND COLA_VENTAS_FACTURAS_ITEMS.RENGLON = @RENGLON", trs.Connection, trs)
            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' A default (DateTime.MinValue) date clears FECHA_PRECIO_COMPRA to NULL instead of
            ' writing an out-of-range value.
            If fecha_precio_compra <> Nothing Then
                cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", fecha_precio_compra)
            Else
                cmd.Parameters.AddWithValue("@FECHA_PRECIO_COMPRA", DBNull.Value)
            End If
            cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_compra)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

   ''' <summary>
   ''' Overload that updates only PRECIO_COMPRA. The row's existing FECHA_PRECIO_COMPRA is left as
   ''' it is.
   ''' </summary>
   Public Shared Sub UPDATE_PRECIO_COMPRA(trs As SqlClient.SqlTransaction,
                                           ByVal numero_local As Byte,
                                           ByVal registro As Integer,
                                           ByVal renglon As Integer,
                                           ByVal precio_compra As Decimal)

      Using cmd As New SqlClient.SqlCommand("UPDATE COLA_VENTAS_FACTURAS_ITEMS SET COLA_VENTAS_FACTURAS_ITEMS.PRECIO_COMPRA = @PRECIO_COMPRA WHERE COLA_VENTAS_FACTURAS_ITEMS.REGISTRO_CUIT = @REGISTRO_CUIT AND COLA_VENTAS_FACTURAS_ITEMS.NUMERO_LOCAL = @NUMERO_LOCAL AND COLA_VENTAS_FACTURAS_ITEMS.REGISTRO = @REGISTRO AND COLA_VENTAS_FACTURAS_ITEMS.RENGLON = @RENGLON", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@RENGLON", renglon)
         cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_compra)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

   ''' <summary>
   ''' Reads one row's stock item type on a separate connection. There is no ISNULL here, so the
   ''' conversion to text happens on the client side.
   ''' </summary>
   Public Shared Function SELECT_TIPO_ITEM_STOCK(ByVal numero_local As Byte,
                                           ByVal registro As Integer,
                                           ByVal renglon As Short) As String

      Using cnn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER)
         cnn.Open()

         Using cmd As New SqlClient.SqlCommand("SELECT 
                                      TIPO_ITEM_STOCK 
                                      FROM COLA_VENTAS_FACTURAS_ITEMS 
                                      WHERE 
                                      REGISTRO_CUIT = @REGISTRO_CUIT And 
                                      NUMERO_LOCAL = @NUMERO_LOCAL AND 
                                      REGISTRO = @REGISTRO AND
                                      RENGLON = @RENGLON", cnn)

            cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            cmd.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            cmd.Parameters.AddWithValue("@RENGLON", renglon)
            ' A NULL TIPO_ITEM_STOCK comes back as DBNull, whose ToString is an empty string. When
            ' no row matches, ExecuteScalar returns Nothing and ToString raises
            ' NullReferenceException.
            Return cmd.ExecuteScalar.ToString
         End Using
      End Using
   End Function

End Class
