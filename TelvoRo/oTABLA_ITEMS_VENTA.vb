' Stores and queries sale items in TABLA_ITEMS_VENTA. Each item is keyed by the company value
' mDB.REGISTRO_CUIT plus an item CODIGO, and every method is a shared method running a
' parameterized SqlCommand. Write methods take a caller-owned SqlTransaction and run on its
' connection, so the caller decides when to commit; most read methods open their own connection,
' and some accept an optional transaction so they can see uncommitted changes. Missing values
' travel as sentinels: Short -32768, Integer.MinValue, zero for two enum parameters and the
' default Date become NULL on write, and several readers turn NULL back into the same sentinels.
' Purchase-price changes from INSERT, UPDATE, UPDATE_PRECIO_COMPRA, UPDATE_PRECIO_COSTO and
' ACTUALIZA_PRECIO_COMPRA_DESATENDIDO go to UPDATE_CASCADA_PRECIO_COMPRA_BULTOS. That method
' reprices the Desatendido bundles containing the changed item and climbs upward through
' UPDATE_PRECIO_COMPRA.
Imports System.Data.SqlClient
Public Class oTABLA_ITEMS_VENTA
  Public Const VERSION As Integer = 1

  ''' <summary>
  ''' Base query for SELECT_DATATABLE, which appends its own WHERE clause, so this text must stay
  ''' free of WHERE, GROUP BY and ORDER BY. Each LEFT JOIN adds a description column without
  ''' dropping items: an item whose TIPO_PORCENTAJE_IVA, TIPO_CREDITO_FISCAL_IVA, TIPO_LIQUIDACION
  ''' or REGISTRO_CUENTA_COSTO is NULL or has no match is still returned, with the joined columns
  ''' NULL. The cost-account join also matches REGISTRO_CUIT, so an account is only picked up from
  ''' the item's own company.
  ''' </summary>
  Public Shared SQL As String = "SELECT TABLA_ITEMS_VENTA.*, TIPOS_PORCENTAJE_IVA.DESCRIPCION AS DESCRIPCION_TIPO_PORCENTAJE_IVA, TIPOS_CREDITO_FISCAL_IVA.DESCRIPCION AS DESCRIPCION_TIPO_CREDITO_FISCAL_IVA, TIPOS_LIQUIDACION_MATERIA_PRIMA.DESCRIPCION AS DESCRIPCION_TIPO_LIQUIDACION, TABLA_CUENTAS_COSTOS.CODIGO AS CODIGO_CUENTA_COSTOS, TABLA_CUENTAS_COSTOS.DESCRIPCION AS DESCRIPCION_CUENTA_COSTOS FROM TABLA_ITEMS_VENTA LEFT JOIN TABLA_CUENTAS_COSTOS ON TABLA_CUENTAS_COSTOS.REGISTRO_CUIT = TABLA_ITEMS_VENTA.REGISTRO_CUIT AND TABLA_CUENTAS_COSTOS.REGISTRO = TABLA_ITEMS_VENTA.REGISTRO_CUENTA_COSTO LEFT JOIN TIPOS_PORCENTAJE_IVA ON TIPOS_PORCENTAJE_IVA.TIPO = TABLA_ITEMS_VENTA.TIPO_PORCENTAJE_IVA LEFT JOIN TIPOS_CREDITO_FISCAL_IVA ON TIPOS_CREDITO_FISCAL_IVA.TIPO = TABLA_ITEMS_VENTA.TIPO_CREDITO_FISCAL_IVA LEFT JOIN TIPOS_LIQUIDACION_MATERIA_PRIMA ON TIPOS_LIQUIDACION_MATERIA_PRIMA.TIPO = TABLA_ITEMS_VENTA.TIPO_LIQUIDACION"
  
  ''' <summary>
  ''' Creates the table and then its barcode index inside the caller's transaction, so after a
  ''' commit both exist and after a rollback neither does. It runs plain DDL with no existence
  ''' check, so calling it when the table is already there raises a SqlException.
  ''' </summary>
  Public Shared Sub CREATE(ByVal trs As SqlClient.SqlTransaction)
    Dim cmd_texto As String

    ' The primary key (REGISTRO_CUIT, CODIGO) allows one row per code per company, and the rest of
    ' the class filters on both columns. REAL columns are read back as Single, which is why their
    ' readers convert with CDec, while MONEY columns are read back as Decimal. In this class, only
    ' UPDATE_CODIGO_GONDOLA gives CODIGO_GONDOLA a value.
    cmd_texto = "
      CREATE TABLE TABLA_ITEMS_VENTA (
      REGISTRO_CUIT INTEGER NOT NULL, 
      CODIGO NVARCHAR(12) NOT NULL, 
      DESCRIPCION NVARCHAR(255), 
      DESCRIPCION_COMPLEMENTARIA NVARCHAR(50), 
      MARCA NVARCHAR(50), 
      DESCRIPCION_TIQUE NVARCHAR(40), 
      TIPO_UNIDAD_MEDIDA SMALLINT, 
      UNIDAD_MEDIDA NVARCHAR(30), 
      UNIDAD_MEDIDA_COMPRA NVARCHAR(30), 
      COEFICIENTE_UNIDAD_MEDIDA REAL, 
      TIPO_PORCENTAJE_IVA TINYINT, 
      TIPO_PORCENTAJE_IVA_CF TINYINT, 
      TIPO_CREDITO_FISCAL_IVA TINYINT, 
      CODIGO_FAMILIA INT, 
      CODIGO_DEPARTAMENTO SMALLINT, 
      CODIGO_BARRAS NVARCHAR(30), 
      TIPO_CODIGO_BARRA TINYINT, 
      STOCK_POR_LOTE BIT, 
      STOCK_POR_PROVEEDOR BIT, 
      FORMATO_NUMERO_LOTE NVARCHAR(12), 
      TIPO_ITEM TINYINT, 
      PRECIO_COMPRA MONEY, 
      TIPO_ACTUALIZACION_PRECIO_COMPRA TINYINT, 
      PORCENTAJE_COSTO REAL, 
      PRECIO_COSTO MONEY, 
      FECHA_COSTO DATE, 
      CODIGO_COMPRA NVARCHAR(20), 
      PORCENTAJE_IMPUESTO_INTERNO REAL, 
      IMPUESTO_INTERNO_FIJO REAL, 
      IMPUESTO_ICLYGN REAL, 
      IMPUESTO_TH REAL, 
      TIPO_IMPRESION_TIQUE TINYINT, 
      REGISTRO_CUENTA_COSTO INT, 
      COMPRA_GENERA_ASIENTO_COSTO BIT, 
      PROVISION_GENERA_ASIENTO_COSTO BIT, 
      ACTUALIZA_BALANZAS BIT, 
      ITEM_VENTA BIT, 
      ITEM_PRODUCCION BIT, 
      ITEM_MATERIA_PRIMA BIT, 
      TIPO_LIQUIDACION TINYINT, 
      MANTENER_CTACTE_CUADRILLERO BIT, 
      LOTE_PEDIDO REAL, 
      TIEMPO_REPOSICION REAL, 
      BULTO BIT, 
      ITEM_DEPARTAMENTO BIT, 
      CODIGO_GONDOLA SMALLINT, 
      CODIGO_VIEJO NVARCHAR(12), 
      PLANIFICAR_REQUERIMIENTOS BIT, 
      ACTIVO BIT, 
      F_ALTA DATETIME, 
      F_MODI DATETIME, 
      USUARIO NVARCHAR(30), 
      CONSTRAINT PK_TABLA_ITEMS_VENTA PRIMARY KEY (REGISTRO_CUIT, CODIGO))
      "
    
    ' Runs on trs.Connection with trs attached; SqlClient rejects a command on a connection that
    ' has a pending transaction unless the command carries that transaction.
    Using cmd As New SqlClient.SqlCommand(cmd_texto, trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

    ' The index leads with REGISTRO_CUIT and then CODIGO_BARRAS, matching the equality filters
    ' used by the barcode lookups. It is not unique, so two items may share a barcode, and the
    ' lookups then return whichever row is read first.
    Using cmd As New SqlClient.SqlCommand("CREATE INDEX IX_TABLA_ITEMS_VENTA_CODIGO_BARRAS ON TABLA_ITEMS_VENTA (REGISTRO_CUIT, CODIGO_BARRAS)", trs.Connection, trs)
      cmd.ExecuteNonQuery()
    End Using

  End Sub

  ''' <summary>
  ''' Adds one item row and then, all inside trs, its dependent rows. First come the bundle
  ''' components from dsTABLA_ITEMS_VENTA, then a bundle price cascade when the item's update type
  ''' is Desatendido, then the stock types from the same data set. REGISTRO_CUIT and USUARIO come
  ''' from mDB at call time, not from parameters.
  ''' </summary>
  Public Shared Sub INSERT(ByVal trs As SqlClient.SqlTransaction, _
                           ByVal codigo As String, _
                           ByVal descripcion As String, _
                           ByVal descripcion_complementaria As String, _
                           ByVal marca As String, _
                           ByVal descripcion_tique As String, _
                           ByVal codigo_barras As String, _
                           ByVal tipo_codigo_barra As mTiposGeneral.TiposCodigoBarraENUM, _
                           ByVal tipo_unidad_medida As Short, _
                           ByVal unidad_medida As String, _
                           ByVal unidad_medida_compra As String, _
                           ByVal coeficiente_unidad_medida As Decimal, _
                           ByVal codigo_familia As Integer, _
                           ByVal codigo_departamento As Short, _
                           ByVal tipo_porcentaje_iva As mTiposGeneral.TiposPorcentajeIvaENUM, _
                           ByVal tipo_porcentaje_iva_cf As mTiposGeneral.TiposPorcentajeIvaENUM, _
                           ByVal tipo_credito_fiscal As mTiposGeneral.TiposCreditoFiscalENUM, _
                           ByVal stock_por_lote As Boolean, _
                           ByVal stock_por_proveedor As Boolean, _
                           ByVal formato_numero_lote As String, _
                           ByVal tipo_item_venta As mTiposGeneral.TiposItemsVentaENUM, _
                           ByVal precio_compra As Decimal, _
                           ByVal tipo_actualizacion_precio_compra As mTiposGeneral.TiposActualizacionPrecioCompraENUM, _
                           ByVal porcentaje_costo As Decimal, _
                           ByVal precio_costo As Decimal, _
                           ByVal fecha_costo As Date, _
                           ByVal porcentaje_impuesto_interno As Decimal, _
                           ByVal impuesto_interno_fijo As Decimal, _
                           ByVal importe_impuesto_iclygn As Decimal, _
                           ByVal importe_impuesto_th As Decimal, _
                           ByVal tipo_impresion_item As mTiposGeneral.TiposImpresionTiqueItemVentaENUM, _
                           ByVal registro_cuentas_costos As Integer, _
                           ByVal compra_genera_asiento_costo As Boolean, _
                           ByVal provision_genera_asiento_costo As Boolean, _
                           ByVal actualiza_balanzas As Boolean, _
                           ByVal item_venta As Boolean, _
                           ByVal item_produccion As Boolean, _
                           ByVal item_materia_prima As Boolean, _
                           ByVal tipo_liquidacion As TiposLiquidacionMateriaPrimaENUM, _
                           ByVal mantener_ctacte_cuadrillero As Boolean, _
                           ByVal lote_pedido As Decimal, _
                           ByVal tiempo_reposicion As Decimal, _
                           ByVal bulto As Boolean, _
                           ByVal item_departamento As Boolean, _
                           ByVal codigo_viejo As String, _
                           ByVal planificar_requerimientos As Boolean, _
                           ByVal dsTABLA_ITEMS_VENTA As DataSetTABLA_ITEMS_VENTA)
    Dim cmd_texto As String

    ' Lists every table column except F_MODI, so F_MODI stays NULL until UPDATE, UPDATE_ACTIVO or
    ' UPDATE_F_MODI writes it.
    cmd_texto = "INSERT INTO TABLA_ITEMS_VENTA (REGISTRO_CUIT, CODIGO, DESCRIPCION, DESCRIPCION_COMPLEMENTARIA, MARCA, DESCRIPCION_TIQUE, TIPO_UNIDAD_MEDIDA, UNIDAD_MEDIDA, UNIDAD_MEDIDA_COMPRA, COEFICIENTE_UNIDAD_MEDIDA, CODIGO_FAMILIA, CODIGO_DEPARTAMENTO, TIPO_PORCENTAJE_IVA, TIPO_PORCENTAJE_IVA_CF, TIPO_CREDITO_FISCAL_IVA, CODIGO_BARRAS, TIPO_CODIGO_BARRA, STOCK_POR_LOTE, STOCK_POR_PROVEEDOR, FORMATO_NUMERO_LOTE, TIPO_ITEM, PRECIO_COMPRA, TIPO_ACTUALIZACION_PRECIO_COMPRA, PORCENTAJE_COSTO, PRECIO_COSTO, FECHA_COSTO, PORCENTAJE_IMPUESTO_INTERNO, IMPUESTO_INTERNO_FIJO, IMPUESTO_ICLYGN, IMPUESTO_TH, TIPO_IMPRESION_TIQUE, REGISTRO_CUENTA_COSTO, COMPRA_GENERA_ASIENTO_COSTO, PROVISION_GENERA_ASIENTO_COSTO, ACTUALIZA_BALANZAS, ITEM_VENTA, ITEM_PRODUCCION, ITEM_MATERIA_PRIMA, TIPO_LIQUIDACION, MANTENER_CTACTE_CUADRILLERO, LOTE_PEDIDO, TIEMPO_REPOSICION, BULTO, ITEM_DEPARTAMENTO, CODIGO_GONDOLA, CODIGO_VIEJO, PLANIFICAR_REQUERIMIENTOS, ACTIVO, F_ALTA, USUARIO) VALUES (@REGISTRO_CUIT, @CODIGO, @DESCRIPCION, @DESCRIPCION_COMPLEMENTARIA, @MARCA, @DESCRIPCION_TIQUE, @TIPO_UNIDAD_MEDIDA, @UNIDAD_MEDIDA, @UNIDAD_MEDIDA_COMPRA, @COEFICIENTE_UNIDAD_MEDIDA, @CODIGO_FAMILIA, @CODIGO_DEPARTAMENTO, @TIPO_PORCENTAJE_IVA, @TIPO_PORCENTAJE_IVA_CF, @TIPO_CREDITO_FISCAL_IVA, @CODIGO_BARRAS, @TIPO_CODIGO_BARRA, @STOCK_POR_LOTE, @STOCK_POR_PROVEEDOR, @FORMATO_NUMERO_LOTE, @TIPO_ITEM, @PRECIO_COMPRA, @TIPO_ACTUALIZACION_PRECIO_COMPRA, @PORCENTAJE_COSTO, @PRECIO_COSTO, @FECHA_COSTO, @PORCENTAJE_IMPUESTO_INTERNO, @IMPUESTO_INTERNO_FIJO, @IMPUESTO_ICLYGN, @IMPUESTO_TH, @TIPO_IMPRESION_TIQUE, @REGISTRO_CUENTA_COSTO, @COMPRA_GENERA_ASIENTO_COSTO, @PROVISION_GENERA_ASIENTO_COSTO, @ACTUALIZA_BALANZAS, @ITEM_VENTA, @ITEM_PRODUCCION, @ITEM_MATERIA_PRIMA, @TIPO_LIQUIDACION, @MANTENER_CTACTE_CUADRILLERO, @LOTE_PEDIDO, @TIEMPO_REPOSICION, @BULTO, @ITEM_DEPARTAMENTO, @CODIGO_GONDOLA, @CODIGO_VIEJO, @PLANIFICAR_REQUERIMIENTOS, @ACTIVO, @F_ALTA, @USUARIO)"
    
    Using cmd As New SqlClient.SqlCommand(cmd_texto, trs.Connection, trs)
      ' The company key is read from mDB.REGISTRO_CUIT when the call is made, so the row is stored
      ' under whichever company is current at that moment.
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      cmd.Parameters.AddWithValue("@DESCRIPCION_COMPLEMENTARIA", descripcion_complementaria)
      cmd.Parameters.AddWithValue("@MARCA", marca)
      cmd.Parameters.AddWithValue("@DESCRIPCION_TIQUE", descripcion_tique)
      ' -32768 (Short.MinValue) means no unit type and is stored as NULL.
      ' SELECT_TIPO_UNIDAD_MEDIDA turns NULL back into -32768, so a value read from there can be
      ' passed straight into INSERT.
      If tipo_unidad_medida <> -32768 Then
        cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", tipo_unidad_medida)
      Else
        cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", unidad_medida)
      cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA_COMPRA", unidad_medida_compra)
      cmd.Parameters.AddWithValue("@COEFICIENTE_UNIDAD_MEDIDA", coeficiente_unidad_medida)
      ' Integer.MinValue means no family and is stored as NULL. SELECT_CODIGO_FAMILIA returns
      ' Integer.MinValue for NULL, so an item saved without a family reads back as
      ' Integer.MinValue, not as 0.
      If codigo_familia <> Integer.MinValue Then
        cmd.Parameters.AddWithValue("@CODIGO_FAMILIA", codigo_familia)
      Else
        cmd.Parameters.AddWithValue("@CODIGO_FAMILIA", DBNull.Value)
      End If
      ' Uses the same Short sentinel as the unit type: -32768 stores NULL as the department.
      If codigo_departamento <> -32768 Then
        cmd.Parameters.AddWithValue("@CODIGO_DEPARTAMENTO", codigo_departamento)
      Else
        cmd.Parameters.AddWithValue("@CODIGO_DEPARTAMENTO", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", tipo_porcentaje_iva)
      cmd.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA_CF", tipo_porcentaje_iva_cf)
      cmd.Parameters.AddWithValue("@TIPO_CREDITO_FISCAL_IVA", tipo_credito_fiscal)
      cmd.Parameters.AddWithValue("@CODIGO_BARRAS", codigo_barras)
      ' CByte exposes the enum's underlying number. The zero member is treated as no barcode type
      ' and stored as NULL; any other member is stored as its number.
      If CByte(tipo_codigo_barra) <> 0 Then
        cmd.Parameters.AddWithValue("@TIPO_CODIGO_BARRA", tipo_codigo_barra)
      Else
        cmd.Parameters.AddWithValue("@TIPO_CODIGO_BARRA", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@STOCK_POR_LOTE", stock_por_lote)
      cmd.Parameters.AddWithValue("@STOCK_POR_PROVEEDOR", stock_por_proveedor)
      cmd.Parameters.AddWithValue("@FORMATO_NUMERO_LOTE", formato_numero_lote)
      cmd.Parameters.AddWithValue("@TIPO_ITEM", tipo_item_venta)
      cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_compra)
      cmd.Parameters.AddWithValue("@TIPO_ACTUALIZACION_PRECIO_COMPRA", tipo_actualizacion_precio_compra)
      cmd.Parameters.AddWithValue("@PORCENTAJE_COSTO", porcentaje_costo)
      cmd.Parameters.AddWithValue("@PRECIO_COSTO", precio_costo)
      ' In VB, comparing a Date with Nothing compares it with the default Date
      ' (DateTime.MinValue), so an unset cost date is stored as NULL. SELECT_FECHA_COSTO returns
      ' Nothing for NULL, which completes the round trip.
      If fecha_costo <> Nothing Then
        cmd.Parameters.AddWithValue("@FECHA_COSTO", fecha_costo)
      Else
        cmd.Parameters.AddWithValue("@FECHA_COSTO", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@PORCENTAJE_IMPUESTO_INTERNO", porcentaje_impuesto_interno)
      cmd.Parameters.AddWithValue("@IMPUESTO_INTERNO_FIJO", impuesto_interno_fijo)
      cmd.Parameters.AddWithValue("@IMPUESTO_ICLYGN", importe_impuesto_iclygn)
      cmd.Parameters.AddWithValue("@IMPUESTO_TH", importe_impuesto_th)
      cmd.Parameters.AddWithValue("@TIPO_IMPRESION_TIQUE", tipo_impresion_item)
      ' Integer.MinValue means no cost account. Storing NULL still lets the LEFT JOIN in SQL
      ' return the item, with its account columns empty.
      If registro_cuentas_costos <> Integer.MinValue Then
        cmd.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", registro_cuentas_costos)
      Else
        cmd.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@COMPRA_GENERA_ASIENTO_COSTO", compra_genera_asiento_costo)
      cmd.Parameters.AddWithValue("@PROVISION_GENERA_ASIENTO_COSTO", provision_genera_asiento_costo)
      cmd.Parameters.AddWithValue("@ACTUALIZA_BALANZAS", actualiza_balanzas)
      cmd.Parameters.AddWithValue("@ITEM_VENTA", item_venta)
      cmd.Parameters.AddWithValue("@ITEM_PRODUCCION", item_produccion)
      cmd.Parameters.AddWithValue("@ITEM_MATERIA_PRIMA", item_materia_prima)
      ' A zero liquidation type is stored as NULL, the same rule used for the barcode type.
      If CByte(tipo_liquidacion) <> 0 Then
        cmd.Parameters.AddWithValue("@TIPO_LIQUIDACION", tipo_liquidacion)
      Else
        cmd.Parameters.AddWithValue("@TIPO_LIQUIDACION", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@MANTENER_CTACTE_CUADRILLERO", mantener_ctacte_cuadrillero)
      cmd.Parameters.AddWithValue("@LOTE_PEDIDO", lote_pedido)
      cmd.Parameters.AddWithValue("@TIEMPO_REPOSICION", tiempo_reposicion)
      cmd.Parameters.AddWithValue("@BULTO", bulto)
      cmd.Parameters.AddWithValue("@ITEM_DEPARTAMENTO", item_departamento)
      ' The gondola code is always NULL on insert. Until UPDATE_CODIGO_GONDOLA runs,
      ' SELECT_CODIGO_GONDOLA returns -32768 for this item.
      cmd.Parameters.AddWithValue("@CODIGO_GONDOLA", DBNull.Value)
      cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
      cmd.Parameters.AddWithValue("@PLANIFICAR_REQUERIMIENTOS", planificar_requerimientos)
      ' New items start active; UPDATE_ACTIVO changes this flag later.
      cmd.Parameters.AddWithValue("@ACTIVO", 1)
      ' F_ALTA takes the client clock at the moment of the call, not the server time.
      cmd.Parameters.AddWithValue("@F_ALTA", Date.Now)
      cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

      ' A second insert with the same company and code violates PK_TABLA_ITEMS_VENTA. It throws a
      ' SqlException here, before any dependent rows are written, and the caller then needs to
      ' roll back trs.
      cmd.ExecuteNonQuery()

    End Using

    ' Either the data set or its bundle table may be Nothing, in which case no components are
    ' written. Otherwise each component row becomes a TABLA_ITEMS_VENTA_BULTOS row owned by the
    ' new code, carrying the element code, quantity and price percentage.
    If dsTABLA_ITEMS_VENTA IsNot Nothing Then
      If dsTABLA_ITEMS_VENTA.TABLA_ITEMS_VENTA_BULTOS IsNot Nothing Then
        For Each drTABLA_ITEMS_VENTA_BULTOS As DataSetTABLA_ITEMS_VENTA.TABLA_ITEMS_VENTA_BULTOSRow In dsTABLA_ITEMS_VENTA.TABLA_ITEMS_VENTA_BULTOS
          oTABLA_ITEMS_VENTA_BULTOS.INSERT(trs, codigo, drTABLA_ITEMS_VENTA_BULTOS.CODIGO_ELEMENTO, drTABLA_ITEMS_VENTA_BULTOS.CANTIDAD, drTABLA_ITEMS_VENTA_BULTOS.PORCENTAJE_PRECIO)
        Next
      End If
    End If

    ' Runs only after the item row exists, so the cascade can read it within trs.
    ' UPDATE_CASCADA_PRECIO_COMPRA_BULTOS searches for bundles that list this code as a component.
    ' For a brand-new code it therefore changes something only if component rows naming this code
    ' already exist.
    If tipo_actualizacion_precio_compra = mTiposGeneral.TiposActualizacionPrecioCompraENUM.Desatendido Then
      UPDATE_CASCADA_PRECIO_COMPRA_BULTOS(trs, codigo)
    End If
    
    ' Stock types are written only when a data set was passed. Each row of its
    ' TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK table becomes one stock-type row for the new code.
    If dsTABLA_ITEMS_VENTA IsNot Nothing Then
      For Each drTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK As DataSetTABLA_ITEMS_VENTA.TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCKRow In dsTABLA_ITEMS_VENTA.TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK
        oTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK.INSERT(trs, codigo, drTABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK.TIPO)
      Next
    End If
    
  End Sub

  ''' <summary>
  ''' Rewrites the editable columns of an existing item, then replaces its bundle components and,
  ''' for Desatendido items, reprices the bundles that contain it. CODIGO_VIEJO, CODIGO_GONDOLA,
  ''' ACTIVO and F_ALTA are not in the SET list and keep their stored values; stock types are not
  ''' touched. If no row matches, the UPDATE affects zero rows without error, and the component
  ''' steps below still run.
  ''' </summary>
  Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, _
                           ByVal codigo As String, _
                           ByVal descripcion As String, _
                           ByVal descripcion_complementaria As String, _
                           ByVal marca As String, _
                           ByVal descripcion_tique As String, _
                           ByVal codigo_barras As String, _
                           ByVal tipo_codigo_barra As mTiposGeneral.TiposCodigoBarraENUM, _
                           ByVal tipo_unidad_medida As Short, _
                           ByVal unidad_medida As String, _
                           ByVal unidad_medida_compra As String, _
                           ByVal coeficiente_unidad_medida As Decimal, _
                           ByVal codigo_familia As Integer, _
                           ByVal codigo_departamento As Short, _
                           ByVal tipo_porcentaje_iva As mTiposGeneral.TiposPorcentajeIvaENUM, _
                           ByVal tipo_porcentaje_iva_cf As mTiposGeneral.TiposPorcentajeIvaENUM, _
                           ByVal tipo_credito_fiscal As mTiposGeneral.TiposCreditoFiscalENUM, _
                           ByVal stock_por_lote As Boolean, _
                           ByVal stock_por_proveedor As Boolean, _
                           ByVal formato_numero_lote As String, _
                           ByVal tipo_item_venta As mTiposGeneral.TiposItemsVentaENUM, _
                           ByVal precio_compra As Decimal, _
                           ByVal tipo_actualizacion_precio_compra As mTiposGeneral.TiposActualizacionPrecioCompraENUM, _
                           ByVal porcentaje_costo As Decimal, _
                           ByVal precio_costo As Decimal, _
                           ByVal fecha_costo As Date, _
                           ByVal porcentaje_impuesto_interno As Decimal, _
                           ByVal impuesto_interno_fijo As Decimal, _
                           ByVal importe_impuesto_iclygn As Decimal, _
                           ByVal importe_impuesto_th As Decimal, _
                           ByVal tipo_impresion_item As mTiposGeneral.TiposImpresionTiqueItemVentaENUM, _
                           ByVal registro_cuentas_costos As Integer, _
                           ByVal compra_genera_asiento_costo As Boolean, _
                           ByVal provision_genera_asiento_costo As Boolean, _
                           ByVal actualiza_balanzas As Boolean, _
                           ByVal item_venta As Boolean, _
                           ByVal item_produccion As Boolean, _
                           ByVal item_materia_prima As Boolean, _
                           ByVal tipo_liquidacion As TiposLiquidacionMateriaPrimaENUM, _
                           ByVal mantener_ctacte_cuadrillero As Boolean, _
                           ByVal lote_pedido As Decimal, _
                           ByVal tiempo_reposicion As Decimal, _
                           ByVal bulto As Boolean, _
                           ByVal item_departamento As Boolean, _
                           ByVal planificar_requerimientos As Boolean, _
                           ByVal dsTABLA_ITEMS_VENTA As DataSetTABLA_ITEMS_VENTA)
    Dim cmd_texto As String

    ' The key columns appear only in WHERE, so this statement cannot change CODIGO; renaming goes
    ' through UPDATE_CODIGO.
    cmd_texto = "UPDATE TABLA_ITEMS_VENTA SET " & _
      "DESCRIPCION = @DESCRIPCION, " & _
      "DESCRIPCION_COMPLEMENTARIA = @DESCRIPCION_COMPLEMENTARIA, " & _
      "MARCA = @MARCA, " & _
      "DESCRIPCION_TIQUE = @DESCRIPCION_TIQUE, " & _
      "TIPO_UNIDAD_MEDIDA = @TIPO_UNIDAD_MEDIDA, " & _
      "UNIDAD_MEDIDA = @UNIDAD_MEDIDA, " & _
      "UNIDAD_MEDIDA_COMPRA = @UNIDAD_MEDIDA_COMPRA, " & _
      "COEFICIENTE_UNIDAD_MEDIDA = @COEFICIENTE_UNIDAD_MEDIDA," & _
      "CODIGO_FAMILIA = @CODIGO_FAMILIA," & _
      "CODIGO_DEPARTAMENTO = @CODIGO_DEPARTAMENTO, " & _
      "TIPO_PORCENTAJE_IVA = @TIPO_PORCENTAJE_IVA, " & _
      "TIPO_PORCENTAJE_IVA_CF = @TIPO_PORCENTAJE_IVA_CF, " & _
      "TIPO_CREDITO_FISCAL_IVA = @TIPO_CREDITO_FISCAL_IVA, " & _
      "CODIGO_BARRAS = @CODIGO_BARRAS, " & _
      "TIPO_CODIGO_BARRA = @TIPO_CODIGO_BARRA, " & _
      "STOCK_POR_LOTE = @STOCK_POR_LOTE, " & _
      "STOCK_POR_PROVEEDOR = @STOCK_POR_PROVEEDOR, " & _
      "FORMATO_NUMERO_LOTE = @FORMATO_NUMERO_LOTE, " & _
      "TIPO_ITEM = @TIPO_ITEM, " & _
      "PRECIO_COMPRA = @PRECIO_COMPRA, " & _
      "TIPO_ACTUALIZACION_PRECIO_COMPRA = @TIPO_ACTUALIZACION_PRECIO_COMPRA, " & _
      "PORCENTAJE_COSTO = @PORCENTAJE_COSTO, " & _
      "PRECIO_COSTO = @PRECIO_COSTO, " & _
      "FECHA_COSTO = @FECHA_COSTO, " & _
      "PORCENTAJE_IMPUESTO_INTERNO = @PORCENTAJE_IMPUESTO_INTERNO, " & _
      "IMPUESTO_INTERNO_FIJO = @IMPUESTO_INTERNO_FIJO, " & _
      "IMPUESTO_ICLYGN = @IMPUESTO_ICLYGN, " & _
      "IMPUESTO_TH = @IMPUESTO_TH, " & _
      "TIPO_IMPRESION_TIQUE = @TIPO_IMPRESION_TIQUE, " & _
      "REGISTRO_CUENTA_COSTO = @REGISTRO_CUENTA_COSTO, " & _
      "COMPRA_GENERA_ASIENTO_COSTO = @COMPRA_GENERA_ASIENTO_COSTO, " & _
      "PROVISION_GENERA_ASIENTO_COSTO = @PROVISION_GENERA_ASIENTO_COSTO, " & _
      "ACTUALIZA_BALANZAS = @ACTUALIZA_BALANZAS, " & _
      "ITEM_VENTA = @ITEM_VENTA, " & _
      "ITEM_PRODUCCION = @ITEM_PRODUCCION, " & _
      "ITEM_MATERIA_PRIMA = @ITEM_MATERIA_PRIMA, " & _
      "TIPO_LIQUIDACION = @TIPO_LIQUIDACION, " & _
      "MANTENER_CTACTE_CUADRILLERO = @MANTENER_CTACTE_CUADRILLERO, " & _
      "LOTE_PEDIDO = @LOTE_PEDIDO, " & _
      "TIEMPO_REPOSICION = @TIEMPO_REPOSICION, " & _
      "BULTO = @BULTO, " & _
      "ITEM_DEPARTAMENTO = @ITEM_DEPARTAMENTO, " & _
      "PLANIFICAR_REQUERIMIENTOS = @PLANIFICAR_REQUERIMIENTOS, " & _
      "F_MODI = @F_MODI, " & _
      "USUARIO = @USUARIO WHERE " & _
      "REGISTRO_CUIT = @REGISTRO_CUIT  AND " & _
      "CODIGO = @CODIGO"

    Using cmd As New SqlClient.SqlCommand(cmd_texto, trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      cmd.Parameters.AddWithValue("@DESCRIPCION_COMPLEMENTARIA", descripcion_complementaria)
      cmd.Parameters.AddWithValue("@MARCA", marca)
      cmd.Parameters.AddWithValue("@DESCRIPCION_TIQUE", descripcion_tique)
      cmd.Parameters.AddWithValue("@TIPO_UNIDAD_MEDIDA", tipo_unidad_medida)
      cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA", unidad_medida)
      cmd.Parameters.AddWithValue("@UNIDAD_MEDIDA_COMPRA", unidad_medida_compra)
      cmd.Parameters.AddWithValue("@COEFICIENTE_UNIDAD_MEDIDA", coeficiente_unidad_medida)
      If codigo_familia <> Integer.MinValue Then
        cmd.Parameters.AddWithValue("@CODIGO_FAMILIA", codigo_familia)
      Else
        cmd.Parameters.AddWithValue("@CODIGO_FAMILIA", DBNull.Value)
      End If
      If codigo_departamento <> -32768 Then
        cmd.Parameters.AddWithValue("@CODIGO_DEPARTAMENTO", codigo_departamento)
      Else
        cmd.Parameters.AddWithValue("@CODIGO_DEPARTAMENTO", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA", tipo_porcentaje_iva)
      cmd.Parameters.AddWithValue("@TIPO_PORCENTAJE_IVA_CF", tipo_porcentaje_iva_cf)
      cmd.Parameters.AddWithValue("@TIPO_CREDITO_FISCAL_IVA", tipo_credito_fiscal)
      cmd.Parameters.AddWithValue("@CODIGO_BARRAS", codigo_barras)
      If CByte(tipo_codigo_barra) <> 0 Then
        cmd.Parameters.AddWithValue("@TIPO_CODIGO_BARRA", tipo_codigo_barra)
      Else
        cmd.Parameters.AddWithValue("@TIPO_CODIGO_BARRA", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@STOCK_POR_LOTE", stock_por_lote)
      cmd.Parameters.AddWithValue("@STOCK_POR_PROVEEDOR", stock_por_proveedor)
      cmd.Parameters.AddWithValue("@FORMATO_NUMERO_LOTE", formato_numero_lote)
      cmd.Parameters.AddWithValue("@TIPO_ITEM", tipo_item_venta)
      cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_compra)
      cmd.Parameters.AddWithValue("@TIPO_ACTUALIZACION_PRECIO_COMPRA", tipo_actualizacion_precio_compra)
      cmd.Parameters.AddWithValue("@PORCENTAJE_COSTO", porcentaje_costo)
      cmd.Parameters.AddWithValue("@PRECIO_COSTO", precio_costo)
      If fecha_costo <> Nothing Then
        cmd.Parameters.AddWithValue("@FECHA_COSTO", fecha_costo)
      Else
        cmd.Parameters.AddWithValue("@FECHA_COSTO", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@PORCENTAJE_IMPUESTO_INTERNO", porcentaje_impuesto_interno)
      cmd.Parameters.AddWithValue("@IMPUESTO_INTERNO_FIJO", impuesto_interno_fijo)
      cmd.Parameters.AddWithValue("@IMPUESTO_ICLYGN", importe_impuesto_iclygn)
      cmd.Parameters.AddWithValue("@IMPUESTO_TH", importe_impuesto_th)
      cmd.Parameters.AddWithValue("@TIPO_IMPRESION_TIQUE", tipo_impresion_item)
      If registro_cuentas_costos <> Integer.MinValue Then
        cmd.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", registro_cuentas_costos)
      Else
        cmd.Parameters.AddWithValue("@REGISTRO_CUENTA_COSTO", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@COMPRA_GENERA_ASIENTO_COSTO", compra_genera_asiento_costo)
      cmd.Parameters.AddWithValue("@PROVISION_GENERA_ASIENTO_COSTO", provision_genera_asiento_costo)
      cmd.Parameters.AddWithValue("@ACTUALIZA_BALANZAS", actualiza_balanzas)
      cmd.Parameters.AddWithValue("@ITEM_VENTA", item_venta)
      cmd.Parameters.AddWithValue("@ITEM_PRODUCCION", item_produccion)
      cmd.Parameters.AddWithValue("@ITEM_MATERIA_PRIMA", item_materia_prima)
      If CByte(tipo_liquidacion) <> 0 Then
        cmd.Parameters.AddWithValue("@TIPO_LIQUIDACION", tipo_liquidacion)
      Else
        cmd.Parameters.AddWithValue("@TIPO_LIQUIDACION", DBNull.Value)
      End If
      cmd.Parameters.AddWithValue("@MANTENER_CTACTE_CUADRILLERO", mantener_ctacte_cuadrillero)
      cmd.Parameters.AddWithValue("@LOTE_PEDIDO", lote_pedido)
      cmd.Parameters.AddWithValue("@TIEMPO_REPOSICION", tiempo_reposicion)
      cmd.Parameters.AddWithValue("@BULTO", bulto)
      cmd.Parameters.AddWithValue("@ITEM_DEPARTAMENTO", item_departamento)
      cmd.Parameters.AddWithValue("@PLANIFICAR_REQUERIMIENTOS", planificar_requerimientos)
      ' F_MODI and USUARIO record the client time and the current user on every save through this
      ' method.
      cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
      cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

      cmd.ExecuteNonQuery()

    End Using

    ' The existing components of this code are cleared before the loop writes the data set's rows.
    ' Because both steps run in the same transaction, a failure in the loop lets the caller roll
    ' back to the old component list.
    oTABLA_ITEMS_VENTA_BULTOS.DELETE(trs, codigo)

    ' In this method dsTABLA_ITEMS_VENTA itself must not be Nothing, because only its bundle table
    ' is checked before use.
    If dsTABLA_ITEMS_VENTA.TABLA_ITEMS_VENTA_BULTOS IsNot Nothing Then
      For Each drTABLA_ITEMS_VENTA_BULTOS As DataSetTABLA_ITEMS_VENTA.TABLA_ITEMS_VENTA_BULTOSRow In dsTABLA_ITEMS_VENTA.TABLA_ITEMS_VENTA_BULTOS
        oTABLA_ITEMS_VENTA_BULTOS.INSERT(trs, codigo, drTABLA_ITEMS_VENTA_BULTOS.CODIGO_ELEMENTO, drTABLA_ITEMS_VENTA_BULTOS.CANTIDAD, drTABLA_ITEMS_VENTA_BULTOS.PORCENTAJE_PRECIO)
      Next
    End If
    
    ' Runs after the component rows have been rewritten, so the cascade reads the state already
    ' saved in this transaction.
    If tipo_actualizacion_precio_compra = mTiposGeneral.TiposActualizacionPrecioCompraENUM.Desatendido Then
      UPDATE_CASCADA_PRECIO_COMPRA_BULTOS(trs, codigo)
    End If
    
  End Sub

  ''' <summary>
  ''' Removes the item and its rows in eight related tables, all keyed by company and code and all
  ''' run in trs, so the caller commits or rolls back the nine deletes together. A code with no rows
  ''' makes each statement affect zero rows without raising an error. Bundle rows that name this
  ''' code as CODIGO_ELEMENTO of another bundle are matched on a different column and are not
  ''' removed by these statements.
  ''' </summary>
  Public Shared Sub DELETE(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String)

    Using cmd As New SqlClient.SqlCommand("DELETE FROM TABLA_ITEMS_VENTA WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      cmd.ExecuteNonQuery()

    End Using

    ' T-SQL accepts DELETE without FROM with the same meaning as DELETE FROM.
    Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_ALMACENES WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      cmd.ExecuteNonQuery()

    End Using

    Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_BULTOS WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      cmd.ExecuteNonQuery()

    End Using

    Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_CODIGO_PROVEEDOR WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      cmd.ExecuteNonQuery()

    End Using

    Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_CUADRILLEROS WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      cmd.ExecuteNonQuery()

    End Using

    Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_ESTRUCTURA WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      cmd.ExecuteNonQuery()

    End Using

    Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_PRECIOS WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      cmd.ExecuteNonQuery()

    End Using

    Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_PROVEEDORES WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      cmd.ExecuteNonQuery()

    End Using

    Using cmd As New SqlClient.SqlCommand("DELETE TABLA_ITEMS_VENTA_TIPOS_ITEM_STOCK WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      cmd.ExecuteNonQuery()

    End Using

  End Sub

  ''' <summary>
  ''' Counts matching rows on a separate connection, outside any caller transaction. Because of the
  ''' primary key the count is 0 or 1, and any count above 0 returns True.
  ''' </summary>
  Public Shared Function EXISTE(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        If CInt(cmd.ExecuteScalar) > 0 Then
          Return True
        Else
          Return False
        End If

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the description in one of two ways. With trs, the query runs on the transaction's
  ''' connection and sees changes made earlier in that transaction; without it, the method opens its
  ''' own connection. A missing item and a NULL description both give an empty string, because
  ''' DBNull.ToString returns an empty string.
  ''' </summary>
  Public Shared Function SELECT_DESCRIPCION(ByVal codigo As String, Optional ByVal trs As SqlClient.SqlTransaction = Nothing) As String
    
    If trs Is Nothing Then
      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cnn.Open()

        Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "CODIGO = @CODIGO", cnn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@CODIGO", codigo)

          Dim dr As SqlClient.SqlDataReader

          dr = cmd.ExecuteReader()
          If dr.Read Then
            SELECT_DESCRIPCION = dr(0).ToString
          Else
            SELECT_DESCRIPCION = ""
          End If
          dr.Close()

        End Using
      End Using
    Else
      ' The transaction must be passed as the third argument because its connection has a pending
      ' transaction. The reader is closed before the method returns, which frees the connection
      ' for the caller's next command.
      Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "CODIGO = @CODIGO", trs.Connection, trs)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        If dr.Read Then
          SELECT_DESCRIPCION = dr(0).ToString
        Else
          SELECT_DESCRIPCION = ""
        End If
        dr.Close()

      End Using
    End If

  End Function

  ''' <summary>
  ''' Same lookup as SELECT_DESCRIPCION but for DESCRIPCION_TIQUE, on its own connection only; a
  ''' missing row or a NULL value gives an empty string.
  ''' </summary>
  Public Shared Function SELECT_DESCRIPCION_TIQUE(ByVal codigo As String) As String
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION_TIQUE FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        If dr.Read Then
          SELECT_DESCRIPCION_TIQUE = dr(0).ToString
        Else
          SELECT_DESCRIPCION_TIQUE = ""
        End If
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads DESCRIPCION_COMPLEMENTARIA; a missing row or a NULL value gives an empty string.
  ''' </summary>
  Public Shared Function SELECT_DESCRIPCION_COMPLEMENTARIA(ByVal codigo As String) As String
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT DESCRIPCION_COMPLEMENTARIA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        If dr.Read Then
          SELECT_DESCRIPCION_COMPLEMENTARIA = dr(0).ToString
        Else
          SELECT_DESCRIPCION_COMPLEMENTARIA = ""
        End If
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Finds the item code for a barcode. A Normal-type barcode must match both TIPO_CODIGO_BARRA and
  ''' the exact text. Any other type is matched by numeric value against short numeric barcodes,
  ''' whatever their stored type. The method returns an empty string when nothing matches and the
  ''' first row read when several rows match.
  ''' </summary>
  Public Shared Function SELECT_CODIGO_POR_CODIGO_BARRAS(ByVal tipo_codigo_barras As mTiposGeneral.TiposCodigoBarraENUM, _
                                                         ByVal codigo_barras As String) As String
    ' Only the Normal branch filters on the stored barcode type; the other branch ignores
    ' TIPO_CODIGO_BARRA entirely.
    If tipo_codigo_barras = mTiposGeneral.TiposCodigoBarraENUM.Normal Then
      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cnn.Open()

        Using cmd As New SqlClient.SqlCommand("SELECT CODIGO FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "TIPO_CODIGO_BARRA = @TIPO_CODIGO_BARRA AND " & _
                                              "CODIGO_BARRAS = @CODIGO_BARRAS", cnn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@TIPO_CODIGO_BARRA", tipo_codigo_barras)
          cmd.Parameters.AddWithValue("@CODIGO_BARRAS", codigo_barras)

          Dim dr As SqlClient.SqlDataReader

          dr = cmd.ExecuteReader()
          If dr.Read Then
            SELECT_CODIGO_POR_CODIGO_BARRAS = dr("CODIGO").ToString
          Else
            SELECT_CODIGO_POR_CODIGO_BARRAS = ""
          End If

        End Using
      End Using
    Else
      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cnn.Open()

        ' Only barcodes of at most 6 characters that ISNUMERIC accepts take part. TRY_CONVERT to
        ' BIGINT drops leading zeros, and STR left-pads the number to ten characters, which LTRIM
        ' then strips. So a stored '000123' becomes '123': the caller must pass '123' to match it,
        ' and passing '000123' finds nothing. Text that ISNUMERIC accepts but BIGINT cannot hold
        ' converts to NULL and never matches.
        Using cmd As New SqlClient.SqlCommand("SELECT CODIGO FROM (SELECT * FROM TABLA_ITEMS_VENTA WHERE ISNUMERIC(CODIGO_BARRAS) = 1 AND LEN(CODIGO_BARRAS) <= 6) AS T WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "LTRIM(STR(TRY_CONVERT(BIGINT, CODIGO_BARRAS))) = @CODIGO_BARRAS", cnn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@CODIGO_BARRAS", codigo_barras)

          Dim dr As SqlClient.SqlDataReader

          dr = cmd.ExecuteReader()
          If dr.Read Then
            SELECT_CODIGO_POR_CODIGO_BARRAS = dr("CODIGO").ToString
          Else
            SELECT_CODIGO_POR_CODIGO_BARRAS = ""
          End If

        End Using
      End Using
    End If
  End Function

  ''' <summary>
  ''' Answers the same question as SELECT_CODIGO_POR_CODIGO_BARRAS with a count instead of a code,
  ''' using the same split between the Normal type and the others.
  ''' </summary>
  Public Shared Function EXISTE_CODIGO_BARRAS(ByVal tipo_codigo_barras As mTiposGeneral.TiposCodigoBarraENUM, _
                                              ByVal codigo_barras As String) As Boolean
    If tipo_codigo_barras = mTiposGeneral.TiposCodigoBarraENUM.Normal Then
      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cnn.Open()

        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "TIPO_CODIGO_BARRA = @TIPO_CODIGO_BARRA AND " & _
                                              "CODIGO_BARRAS = @CODIGO_BARRAS", cnn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@TIPO_CODIGO_BARRA", tipo_codigo_barras)
          cmd.Parameters.AddWithValue("@CODIGO_BARRAS", codigo_barras)

          Return CInt(cmd.ExecuteScalar) > 0

        End Using
      End Using
    Else
      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cnn.Open()

        ' Applies the same numeric normalisation as the lookup, so a stored '0045' counts as a
        ' match for '45'.
        Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM (SELECT * FROM TABLA_ITEMS_VENTA WHERE ISNUMERIC(CODIGO_BARRAS) = 1 AND LEN(CODIGO_BARRAS) <= 6) AS T WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "LTRIM(STR(CONVERT(BIGINT, CODIGO_BARRAS))) = @CODIGO_BARRAS", cnn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@CODIGO_BARRAS", codigo_barras)

          Return CInt(cmd.ExecuteScalar) > 0

        End Using
      End Using
    End If
  End Function

  ''' <summary>
  ''' Reads the VAT percentage type. The result of dr.Read() is not checked, so the code must exist:
  ''' with no row, reading dr(0) throws. CByte accepts the TINYINT value, but a NULL column makes it
  ''' throw.
  ''' </summary>
  Public Shared Function SELECT_TIPO_PORCENTAJE_IVA(ByVal codigo As String) As mTiposGeneral.TiposPorcentajeIvaENUM
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIPO_PORCENTAJE_IVA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        dr.Read()
        SELECT_TIPO_PORCENTAJE_IVA = CType(CByte(dr(0)), mTiposGeneral.TiposPorcentajeIvaENUM)
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Same pattern as SELECT_TIPO_PORCENTAJE_IVA, for TIPO_PORCENTAJE_IVA_CF; the item must exist
  ''' and the column must be non-NULL.
  ''' </summary>
  Public Shared Function SELECT_TIPO_PORCENTAJE_IVA_CF(ByVal codigo As String) As mTiposGeneral.TiposPorcentajeIvaENUM
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIPO_PORCENTAJE_IVA_CF FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        dr.Read()
        SELECT_TIPO_PORCENTAJE_IVA_CF = CType(CByte(dr(0)), mTiposGeneral.TiposPorcentajeIvaENUM)
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads TIPO_CREDITO_FISCAL_IVA under the same rules: the item must exist, and a NULL value
  ''' makes CByte throw.
  ''' </summary>
  Public Shared Function SELECT_TIPO_CREDITO_FISCAL(ByVal codigo As String) As mTiposGeneral.TiposCreditoFiscalENUM
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIPO_CREDITO_FISCAL_IVA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        dr.Read()
        SELECT_TIPO_CREDITO_FISCAL = CType(CByte(dr(0)), mTiposGeneral.TiposCreditoFiscalENUM)
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' The item must exist because Read is not checked. NULL becomes -32768, the same sentinel INSERT
  ''' stores as NULL.
  ''' </summary>
  Public Shared Function SELECT_TIPO_UNIDAD_MEDIDA(ByVal codigo As String) As Short
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIPO_UNIDAD_MEDIDA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        dr.Read()
        ' DBNull.Value is a single shared instance, so IsNot is enough to detect a NULL column.
        If dr.Item(0) IsNot DBNull.Value Then
          SELECT_TIPO_UNIDAD_MEDIDA = CType(dr(0), Short)
        Else
          SELECT_TIPO_UNIDAD_MEDIDA = -32768
        End If
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Follows the same rule as SELECT_DESCRIPCION: the optional transaction decides which connection
  ''' runs the query. A missing row or a NULL unit gives an empty string.
  ''' </summary>
  Public Shared Function SELECT_UNIDAD_MEDIDA(ByVal codigo As String, Optional ByVal trs As SqlClient.SqlTransaction = Nothing) As String

    If trs Is Nothing Then
      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cnn.Open()

        Using cmd As New SqlClient.SqlCommand("SELECT UNIDAD_MEDIDA FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "CODIGO = @CODIGO", cnn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@CODIGO", codigo)

          Dim dr As SqlClient.SqlDataReader

          dr = cmd.ExecuteReader()
          If dr.Read Then
            SELECT_UNIDAD_MEDIDA = dr(0).ToString
          Else
            SELECT_UNIDAD_MEDIDA = ""
          End If
          dr.Close()

        End Using
      End Using
    Else
      Using cmd As New SqlClient.SqlCommand("SELECT UNIDAD_MEDIDA FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "CODIGO = @CODIGO", trs.Connection, trs)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        If dr.Read Then
          SELECT_UNIDAD_MEDIDA = dr(0).ToString
        Else
          SELECT_UNIDAD_MEDIDA = ""
        End If
        dr.Close()

      End Using
    End If
  End Function

  ''' <summary>
  ''' Reads the purchase unit text on its own connection; a missing row or NULL gives an empty
  ''' string.
  ''' </summary>
  Public Shared Function SELECT_UNIDAD_MEDIDA_COMPRA(ByVal codigo As String) As String
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT UNIDAD_MEDIDA_COMPRA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        If dr.Read Then
          SELECT_UNIDAD_MEDIDA_COMPRA = dr(0).ToString
        Else
          SELECT_UNIDAD_MEDIDA_COMPRA = ""
        End If
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Returns the purchase price, and both branches require the row to exist. The branches differ on
  ''' NULL: the transactional branch returns 0, while the other casts with CType, which throws on
  ''' DBNull.
  ''' </summary>
  Public Shared Function SELECT_PRECIO_COMPRA(ByVal codigo As String, Optional ByVal trs As SqlClient.SqlTransaction = Nothing) As Decimal
    
    If trs Is Nothing Then
      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cnn.Open()

        Using cmd As New SqlClient.SqlCommand("SELECT PRECIO_COMPRA FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "CODIGO = @CODIGO", cnn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@CODIGO", codigo)

          Dim dr As SqlClient.SqlDataReader

          dr = cmd.ExecuteReader()
          dr.Read()
          SELECT_PRECIO_COMPRA = CType(dr(0), Decimal)
          dr.Close()

        End Using
      End Using
    Else
      Using cmd As New SqlClient.SqlCommand("SELECT PRECIO_COMPRA FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "CODIGO = @CODIGO", trs.Connection, trs)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        dr.Read()
        ' Within a transaction, a NULL price is read as 0.
        If dr(0) IsNot DBNull.Value Then
          SELECT_PRECIO_COMPRA = CType(dr(0), Decimal)
        Else
          SELECT_PRECIO_COMPRA = 0
        End If
        dr.Close()
      End Using
    End If

  End Function

  ''' <summary>
  ''' A NULL cost date returns Nothing, meaning the default Date. INSERT, UPDATE and the
  ''' UPDATE_PRECIO_ methods turn that value back into NULL.
  ''' </summary>
  Public Shared Function SELECT_FECHA_COSTO(ByVal codigo As String, Optional ByVal trs As SqlClient.SqlTransaction = Nothing) As Date

    If trs Is Nothing Then
      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
        cnn.Open()

        Using cmd As New SqlClient.SqlCommand("SELECT FECHA_COSTO FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "CODIGO = @CODIGO", cnn)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@CODIGO", codigo)

          Dim dr As SqlClient.SqlDataReader

          dr = cmd.ExecuteReader()
          dr.Read()
          If dr(0) IsNot DBNull.Value Then
            SELECT_FECHA_COSTO = CType(dr(0), Date)
          Else
            SELECT_FECHA_COSTO = Nothing
          End If
          dr.Close()

        End Using
      End Using
    Else
      Using cmd As New SqlClient.SqlCommand("SELECT FECHA_COSTO FROM TABLA_ITEMS_VENTA WHERE " & _
                                              "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                              "CODIGO = @CODIGO", trs.Connection, trs)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        dr.Read()
        If dr(0) IsNot DBNull.Value Then
          ' Convert.ToDateTime and CType give the same Date for a DATE column; both branches
          ' return Nothing only for NULL.
          SELECT_FECHA_COSTO = Convert.ToDateTime(dr(0))
        Else
          SELECT_FECHA_COSTO = Nothing
        End If
        dr.Close()

      End Using
    End If

  End Function

  ''' <summary>
  ''' Requires a row with a non-NULL PRECIO_COSTO, because Read is not checked and CType throws on
  ''' DBNull.
  ''' </summary>
  Public Shared Function SELECT_PRECIO_COSTO(ByVal codigo As String) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT PRECIO_COSTO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        dr.Read()
        SELECT_PRECIO_COSTO = CType(dr(0), Decimal)
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Counts the current company's items that carry the given family code; returns 0 when there are
  ''' none. CType widens the Int32 count to Long.
  ''' </summary>
  Public Shared Function SELECT_COUNT_FAMILIAS_ITEMS(ByVal codigo_familia As Integer) As Long
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO_FAMILIA = @CODIGO_FAMILIA", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO_FAMILIA", codigo_familia)

        SELECT_COUNT_FAMILIAS_ITEMS = CType(cmd.ExecuteScalar, Long)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' ExecuteScalar returns Nothing when the code does not exist, and CType turns Nothing into the
  ''' enum's zero member; a NULL column cannot be converted and throws.
  ''' </summary>
  Public Shared Function SELECT_TIPO_IMPRESION_ITEM(ByVal codigo As String) As mTiposGeneral.TiposImpresionTiqueItemVentaENUM
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIPO_IMPRESION_TIQUE FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_TIPO_IMPRESION_ITEM = CType(cmd.ExecuteScalar, mTiposGeneral.TiposImpresionTiqueItemVentaENUM)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the item type: a missing code gives the enum's zero member, and a NULL value throws.
  ''' </summary>
  Public Shared Function SELECT_TIPO_ITEM(ByVal codigo As String) As mTiposGeneral.TiposItemsVentaENUM
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIPO_ITEM FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_TIPO_ITEM = CType(cmd.ExecuteScalar, mTiposGeneral.TiposItemsVentaENUM)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' REAL comes back as Single, which CDec converts. A missing item makes ExecuteScalar return
  ''' Nothing, which CDec turns into 0, so it reads as a zero fixed tax; a NULL value throws.
  ''' </summary>
  Public Shared Function SELECT_IMPUESTO_INTERNO_FIJO(ByVal codigo As String) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT IMPUESTO_INTERNO_FIJO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_IMPUESTO_INTERNO_FIJO = CDec(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Behaves like SELECT_IMPUESTO_INTERNO_FIJO for IMPUESTO_ICLYGN: a missing item gives 0 and NULL
  ''' throws.
  ''' </summary>
  Public Shared Function SELECT_IMPUESTO_ICLYGN(ByVal codigo As String) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT IMPUESTO_ICLYGN FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_IMPUESTO_ICLYGN = CDec(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads IMPUESTO_TH: a missing item gives 0 and NULL throws.
  ''' </summary>
  Public Shared Function SELECT_IMPUESTO_TH(ByVal codigo As String) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT IMPUESTO_TH FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_IMPUESTO_TH = CDec(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the internal tax percentage: a missing item gives 0 and NULL throws.
  ''' </summary>
  Public Shared Function SELECT_PORCENTAJE_IMPUESTO_INTERNO(ByVal codigo As String) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT PORCENTAJE_IMPUESTO_INTERNO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_PORCENTAJE_IMPUESTO_INTERNO = CDec(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the cost markup percentage used by the PRECIO_COSTO formula: a missing item gives 0 and
  ''' NULL throws.
  ''' </summary>
  Public Shared Function SELECT_PORCENTAJE_COSTO(ByVal codigo As String) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT PORCENTAJE_COSTO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_PORCENTAJE_COSTO = CDec(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Counts all items of the current company, whether active or not.
  ''' </summary>
  Public Shared Function SELECT_COUNT() As Integer
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)

        SELECT_COUNT = CInt(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Sets a new purchase price, derives PRECIO_COSTO from the item's stored PORCENTAJE_COSTO,
  ''' stamps the cost date, and then cascades the change to bundles that contain the item.
  ''' UPDATE_CASCADA_PRECIO_COMPRA_BULTOS calls this method for each bundle it reprices, so one
  ''' price change climbs one bundle level per call.
  ''' </summary>
  Public Shared Sub UPDATE_PRECIO_COMPRA(ByVal trs As SqlClient.SqlTransaction, _
                                         ByVal codigo As String, _
                                         ByVal precio_compra As Decimal, _
                                         ByVal fecha_costo As Date)
    Dim porcentaje_costo As Decimal

    Using cmd As New SqlClient.SqlCommand("
      SELECT 
      PORCENTAJE_COSTO 
      FROM TABLA_ITEMS_VENTA 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      CODIGO = @CODIGO", trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)

      ' The markup is read inside trs, so a percentage changed earlier in the same transaction is
      ' the one applied. A missing row gives 0 through CDec of Nothing, and the UPDATE then
      ' matches no row; a NULL percentage throws.
      porcentaje_costo = CDec(cmd.ExecuteScalar)

    End Using

    Using cmd As New SqlClient.SqlCommand("
      UPDATE 
      TABLA_ITEMS_VENTA 
      SET 
      PRECIO_COMPRA = @PRECIO_COMPRA, 
      PRECIO_COSTO = @PRECIO_COSTO, 
      FECHA_COSTO = @FECHA_COSTO 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      CODIGO = @CODIGO", trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_compra)
      ' Cost is price plus markup: a price of 80 with a 25 percent markup gives 80 × (1 + 0.25) =
      ' 100. A 0 percent markup makes the cost equal the price.
      cmd.Parameters.AddWithValue("@PRECIO_COSTO", precio_compra * (1 + (porcentaje_costo / 100)))
      If fecha_costo <> Nothing Then
        cmd.Parameters.AddWithValue("@FECHA_COSTO", fecha_costo)
      Else
        cmd.Parameters.AddWithValue("@FECHA_COSTO", DBNull.Value)
      End If

      cmd.ExecuteNonQuery()

    End Using

    ' Runs whatever this item's own update type is; the cascade checks the type of each containing
    ' bundle instead.
    UPDATE_CASCADA_PRECIO_COMPRA_BULTOS(trs, codigo)
    
  End Sub

  ''' <summary>
  ''' Works like UPDATE_PRECIO_COMPRA, but the caller supplies the markup, which is stored together
  ''' with the price and the derived cost.
  ''' </summary>
  Public Shared Sub UPDATE_PRECIO_COSTO(ByVal trs As SqlClient.SqlTransaction, _
                                        ByVal codigo As String, _
                                        ByVal precio_compra As Decimal, _
                                        ByVal porcentaje_costo As Decimal, _
                                        ByVal fecha_costo As Date)

    Using cmd As New SqlClient.SqlCommand("
      UPDATE 
      TABLA_ITEMS_VENTA 
      SET 
      PRECIO_COMPRA = @PRECIO_COMPRA, 
      PORCENTAJE_COSTO = @PORCENTAJE_COSTO, 
      PRECIO_COSTO = @PRECIO_COSTO, 
      FECHA_COSTO = @FECHA_COSTO 
      WHERE 
      REGISTRO_CUIT = @REGISTRO_CUIT AND 
      CODIGO = @CODIGO", trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@PRECIO_COMPRA", precio_compra)
      cmd.Parameters.AddWithValue("@PORCENTAJE_COSTO", porcentaje_costo)
      ' Uses the same formula: a price of 40 with a 10 percent markup gives 40 × 1.10 = 44.
      cmd.Parameters.AddWithValue("@PRECIO_COSTO", precio_compra * (1 + (porcentaje_costo / 100)))
      If fecha_costo <> Nothing Then
        cmd.Parameters.AddWithValue("@FECHA_COSTO", fecha_costo)
      Else
        cmd.Parameters.AddWithValue("@FECHA_COSTO", DBNull.Value)
      End If

      cmd.ExecuteNonQuery()

    End Using
    
    ' Bundles containing this item are repriced from its new PRECIO_COMPRA within the same
    ' transaction.
    UPDATE_CASCADA_PRECIO_COMPRA_BULTOS(trs, codigo)
    
  End Sub

  ''' <summary>
  ''' A missing item and a NULL account both return Integer.MinValue, the sentinel that INSERT and
  ''' UPDATE store as NULL.
  ''' </summary>
  Public Shared Function SELECT_REGISTRO_CUENTAS_COSTOS(ByVal codigo As String) As Integer
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT REGISTRO_CUENTA_COSTO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader
        If dr.Read Then
          If dr(0) IsNot DBNull.Value Then
            SELECT_REGISTRO_CUENTAS_COSTOS = CInt(dr(0))
          Else
            SELECT_REGISTRO_CUENTAS_COSTOS = Integer.MinValue
          End If
        Else
          SELECT_REGISTRO_CUENTAS_COSTOS = Integer.MinValue
        End If
        dr.Close()

      End Using
    End Using
  End Function
  
  ''' <summary>
  ''' The BIT column is read as a Boolean. A missing item gives False because CBool(Nothing) is
  ''' False; a NULL value throws.
  ''' </summary>
  Public Shared Function SELECT_STOCK_POR_LOTE(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT STOCK_POR_LOTE FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_STOCK_POR_LOTE = CBool(cmd.ExecuteScalar)

      End Using
    End Using
  End Function
  
  ''' <summary>
  ''' Reads STOCK_POR_PROVEEDOR: False for a missing item, and NULL throws.
  ''' </summary>
  Public Shared Function SELECT_STOCK_POR_PROVEEDOR(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT STOCK_POR_PROVEEDOR FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_STOCK_POR_PROVEEDOR = CBool(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' ToString turns a NULL format into an empty string. A missing item makes ExecuteScalar return
  ''' Nothing, and calling ToString on Nothing throws NullReferenceException.
  ''' </summary>
  Public Shared Function SELECT_FORMATO_LOTE(ByVal codigo As String) As String
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT FORMATO_NUMERO_LOTE FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_FORMATO_LOTE = cmd.ExecuteScalar.ToString

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Returns one item's stock before a date, across all locals and stores of the company: total
  ''' incoming minus total outgoing over stock entries dated strictly earlier. Entries dated on the
  ''' given date itself are left out.
  ''' </summary>
  Public Shared Function CALCULAR_STOCK_INICIAL(ByVal codigo As String, _
                                                ByVal fecha As Date) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      ' Each SUM is wrapped in its own ISNULL, so no entries give 0, and a column holding only
      ' NULLs counts as 0. For example, incoming 10 and 5 with outgoing 3 give 15 - 3 = 12.
      Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(SUM(CANTIDAD_INGRESO), 0) - ISNULL(SUM(CANTIDAD_EGRESO), 0) " & _
                                            "FROM ASIENTOS_STOCK_ITEMS INNER JOIN ASIENTOS_STOCK " & _
                                            "ON ASIENTOS_STOCK.REGISTRO_CUIT = ASIENTOS_STOCK_ITEMS.REGISTRO_CUIT " & _
                                            "AND ASIENTOS_STOCK.NUMERO_LOCAL = ASIENTOS_STOCK_ITEMS.NUMERO_LOCAL " & _
                                            "AND ASIENTOS_STOCK.REGISTRO = ASIENTOS_STOCK_ITEMS.REGISTRO " & _
                                            "WHERE ASIENTOS_STOCK.REGISTRO_CUIT = @REGISTRO_CUIT " & _
                                            "AND ASIENTOS_STOCK.FECHA < @FECHA " & _
                                            "AND ASIENTOS_STOCK_ITEMS.CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)
        cmd.Parameters.AddWithValue("@FECHA", fecha)

        CALCULAR_STOCK_INICIAL = CDec(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Returns the current balance of one item for one store and one supplier, over all dates and
  ''' with no date cut-off.
  ''' </summary>
  Public Shared Function CALCULAR_STOCK_POR_PROVEEDOR(ByVal codigo As String, _
                                                      ByVal numero_almacen As Short, _
                                                      ByVal numero_proveedor As Integer) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      ' The subtraction happens per row before SUM, so a row with either quantity NULL contributes
      ' nothing. With no matching rows, ISNULL returns 0. For example, rows (8, 0) and (0, 2) give
      ' 8 + (-2) = 6.
      Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(SUM(CANTIDAD_INGRESO - CANTIDAD_EGRESO), 0) FROM ASIENTOS_STOCK_ITEMS WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO And " & _
                                            "NUMERO_ALMACEN = @NUMERO_ALMACEN And " & _
                                            "NUMERO_PROVEEDOR = @NUMERO_PROVEEDOR", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)
        cmd.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
        cmd.Parameters.AddWithValue("@NUMERO_PROVEEDOR", numero_proveedor)

        CALCULAR_STOCK_POR_PROVEEDOR = CDec(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the liquidation type: a missing code gives the enum's zero member, and a NULL value
  ''' cannot be cast and throws.
  ''' </summary>
  Public Shared Function SELECT_TIPO_LIQUIDACION(ByVal codigo As String) As TiposLiquidacionMateriaPrimaENUM
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIPO_LIQUIDACION FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_TIPO_LIQUIDACION = CType(cmd.ExecuteScalar, TiposLiquidacionMateriaPrimaENUM)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads MANTENER_CTACTE_CUADRILLERO: False for a missing item, and NULL throws.
  ''' </summary>
  Public Shared Function SELECT_MANTENER_CTACTE_CUADRILLERO(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT MANTENER_CTACTE_CUADRILLERO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_MANTENER_CTACTE_CUADRILLERO = CBool(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the ITEM_VENTA flag with the same CBool rules: a missing code gives False.
  ''' </summary>
  Public Shared Function SELECT_ITEM_VENTA(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT ITEM_VENTA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_ITEM_VENTA = CBool(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the ITEM_PRODUCCION flag: a missing code gives False, and NULL throws.
  ''' </summary>
  Public Shared Function SELECT_ITEM_PRODUCCION(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT ITEM_PRODUCCION FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_ITEM_PRODUCCION = CBool(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the ITEM_MATERIA_PRIMA flag: a missing code gives False, and NULL throws.
  ''' </summary>
  Public Shared Function SELECT_ITEM_MATERIA_PRIMA(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT ITEM_MATERIA_PRIMA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_ITEM_MATERIA_PRIMA = CBool(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the BULTO flag: a missing code gives False, and NULL throws.
  ''' </summary>
  Public Shared Function SELECT_BULTO(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT BULTO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_BULTO = CBool(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads the ITEM_DEPARTAMENTO flag: a missing code gives False, and NULL throws.
  ''' </summary>
  Public Shared Function SELECT_ITEM_DEPARTAMENTO(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT ITEM_DEPARTAMENTO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_ITEM_DEPARTAMENTO = CBool(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Turns the stored update type into a Boolean: CBool gives True for any nonzero type and False
  ''' for 0 or a missing item.
  ''' </summary>
  Public Shared Function SELECT_TIPO_ACTUALIZACION_PRECIO_COMPRA(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIPO_ACTUALIZACION_PRECIO_COMPRA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_TIPO_ACTUALIZACION_PRECIO_COMPRA = CBool(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Writes only CODIGO_VIEJO for one item, inside trs.
  ''' </summary>
  Public Shared Sub UPDATE_CODIGO_VIEJO(ByVal trs As SqlClient.SqlTransaction, _
                                        ByVal codigo As String, _
                                        ByVal codigo_viejo As String)
    Using cmd As New SqlClient.SqlCommand("UPDATE " & _
                                          "TABLA_ITEMS_VENTA " & _
                                          "SET " & _
                                          "CODIGO_VIEJO = @CODIGO_VIEJO " & _
                                          "WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)

      cmd.ExecuteNonQuery()

    End Using
  End Sub

  ''' <summary>
  ''' Renames an item inside trs by changing its key column. A new code already used by the company
  ''' violates the primary key and throws. Only this table's row changes; the related tables that
  ''' DELETE clears by CODIGO keep the old code unless the caller updates them as well.
  ''' </summary>
  Public Shared Sub UPDATE_CODIGO(ByVal trs As SqlClient.SqlTransaction, _
                                  ByVal codigo_viejo As String, _
                                  ByVal codigo_nuevo As String)
    Using cmd As New SqlClient.SqlCommand("UPDATE " & _
                                          "TABLA_ITEMS_VENTA " & _
                                          "SET " & _
                                          "CODIGO = @CODIGO_NUEVO " & _
                                          "WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                          "CODIGO = @CODIGO_VIEJO", trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)
      cmd.Parameters.AddWithValue("@CODIGO_NUEVO", codigo_nuevo)

      cmd.ExecuteNonQuery()

    End Using
  End Sub

  ''' <summary>
  ''' Returns the highest item code read as an integer. When the company has no items, it instead
  ''' returns 10 raised to one less than the numeric code length configured for the company.
  ''' </summary>
  Public Shared Function CALCULA_ULTIMO_CODIGO_NUMERICO() As Long

    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()
      ' CAST AS INT needs every code of the company to convert to INT; a single non-numeric code
      ' makes the query fail.
      Using cmd As New SqlClient.SqlCommand("SELECT MAX(CAST(CODIGO AS INT)) FROM TABLA_ITEMS_VENTA WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        Dim ultimo_codigo As String = cmd.ExecuteScalar.ToString

        If ultimo_codigo <> "" Then
          Return CLng(ultimo_codigo)
        Else
          ' MAX over no rows is NULL, whose text is empty, which selects this branch. For a
          ' configured length of 5, Math.Pow(10, 4) gives 10000.
          Return CLng(Math.Pow(10, (oTABLA_CUITS.SELECT_LONGITUD_CODIGO_ITEM_NUMERICO(mDB.REGISTRO_CUIT) - 1)))
        End If

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Reads LOTE_PEDIDO: a missing item gives 0, and NULL throws.
  ''' </summary>
  Public Shared Function SELECT_LOTE_PEDIDO(ByVal codigo As String) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT LOTE_PEDIDO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_LOTE_PEDIDO = CDec(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' TIEMPO_REPOSICION is REAL but is returned as an Integer. CInt rounds half to even, so 2.5
  ''' becomes 2 and 3.5 becomes 4.
  ''' </summary>
  Public Shared Function SELECT_TIEMPO_REPOSICION(ByVal codigo As String) As Integer
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIEMPO_REPOSICION FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO = @CODIGO", cnn)

        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_TIEMPO_REPOSICION = CInt(cmd.ExecuteScalar)

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Searches CODIGO_VIEJO, not CODIGO; here the parameter named codigo holds the old code.
  ''' </summary>
  Public Shared Function EXISTE_CODIGO_VIEJO(ByVal codigo As String) As Boolean
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT And " & _
                                            "CODIGO_VIEJO = @CODIGO_VIEJO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo)

        If CInt(cmd.ExecuteScalar) > 0 Then
          Return True
        Else
          Return False
        End If

      End Using
    End Using
  End Function

  ''' <summary>
  ''' This overload matches the barcode text exactly, with no type filter and no numeric
  ''' normalisation.
  ''' </summary>
  Public Shared Function SELECT_CODIGO_POR_CODIGO_BARRAS(ByVal codigo_barras As String) As String
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT CODIGO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO_BARRAS = @CODIGO_BARRAS", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO_BARRAS", codigo_barras)

        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader
        If dr.Read Then
          SELECT_CODIGO_POR_CODIGO_BARRAS = dr(0).ToString
        Else
          SELECT_CODIGO_POR_CODIGO_BARRAS = ""
        End If
        dr.Close()
      End Using

    End Using
  End Function

  ''' <summary>
  ''' Maps an old code to the current code, returning an empty string when none matches.
  ''' CODIGO_VIEJO is not a key, so when several rows share it, the first row read wins.
  ''' </summary>
  Public Shared Function SELECT_CODIGO_POR_CODIGO_VIEJO(ByVal codigo_viejo As String) As String
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT CODIGO FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO_VIEJO = @CODIGO_VIEJO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO_VIEJO", codigo_viejo)

        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader
        If dr.Read Then
          SELECT_CODIGO_POR_CODIGO_VIEJO = dr(0).ToString
        Else
          SELECT_CODIGO_POR_CODIGO_VIEJO = ""
        End If
        dr.Close()

      End Using
    End Using
  End Function
  
  ''' <summary>
  ''' A NULL family gives Integer.MinValue. A missing item throws, because Read is not checked
  ''' before dr.Item(0).
  ''' </summary>
  Public Shared Function SELECT_CODIGO_FAMILIA(ByVal codigo As String) As Integer
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT CODIGO_FAMILIA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        dr.Read()
        If dr.Item(0) IsNot DBNull.Value Then
          SELECT_CODIGO_FAMILIA = CType(dr(0), Integer)
        Else
          SELECT_CODIGO_FAMILIA = Integer.MinValue
        End If
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' NULL gives -32768, and every item stays NULL here until UPDATE_CODIGO_GONDOLA runs, since
  ''' INSERT writes NULL.
  ''' </summary>
  Public Shared Function SELECT_CODIGO_GONDOLA(ByVal codigo As String) As Short
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT CODIGO_GONDOLA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader

        dr = cmd.ExecuteReader()
        dr.Read()
        If dr.Item(0) IsNot DBNull.Value Then
          SELECT_CODIGO_GONDOLA = CType(dr(0), Short)
        Else
          SELECT_CODIGO_GONDOLA = -32768
        End If
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Chooses one of the two activity codes of the item's family: SELECT_CODIGO_ACTIVIDAD1 for
  ''' PorMenorYotras, and SELECT_CODIGO_ACTIVIDAD2 for any other activity type. When the item has no
  ''' family, the Integer.MinValue sentinel is passed to the family lookup unchanged.
  ''' </summary>
  Public Shared Function SELECT_CODIGO_ACTIVIDAD(ByVal codigo As String, ByVal tipo_actividad As mTiposGeneral.TiposActividadENUM) As String
    Dim codigo_familia As Integer

    codigo_familia = SELECT_CODIGO_FAMILIA(codigo)
    If tipo_actividad = mTiposGeneral.TiposActividadENUM.PorMenorYotras Then
      SELECT_CODIGO_ACTIVIDAD = oTABLA_FAMILIAS_ITEMS.SELECT_CODIGO_ACTIVIDAD1(codigo_familia)
    Else
      SELECT_CODIGO_ACTIVIDAD = oTABLA_FAMILIAS_ITEMS.SELECT_CODIGO_ACTIVIDAD2(codigo_familia)
    End If
  End Function

  ''' <summary>
  ''' A NULL barcode gives an empty string; a missing item throws when ToString is called on
  ''' Nothing.
  ''' </summary>
  Public Shared Function SELECT_CODIGO_BARRAS(ByVal codigo As String) As String
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT CODIGO_BARRAS FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_CODIGO_BARRAS = cmd.ExecuteScalar.ToString

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Writes the BORRAR flag of one item inside trs, without changing F_MODI or USUARIO.
  ''' </summary>
  Public Shared Sub UPDATE_BORRAR(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal borrar As Boolean)

    Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA SET " & _
                                          "BORRAR = @BORRAR WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@BORRAR", borrar)

      cmd.ExecuteNonQuery()

    End Using

  End Sub

  ''' <summary>
  ''' Returns the unit conversion coefficient that ACTUALIZA_PRECIO_COMPRA_DESATENDIDO divides
  ''' invoice prices by. The item must exist and have a value, because Read is not checked and CDec
  ''' throws on NULL.
  ''' </summary>
  Public Shared Function SELECT_COEFICIENTE_UNIDAD_MEDIDA(ByVal codigo As String) As Decimal
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT COEFICIENTE_UNIDAD_MEDIDA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Dim dr As SqlClient.SqlDataReader
        dr = cmd.ExecuteReader
        dr.Read()
        SELECT_COEFICIENTE_UNIDAD_MEDIDA = CDec(dr(0))
        dr.Close()

      End Using
    End Using
  End Function

  ''' <summary>
  ''' Handles every bundle that lists codigo as a component (CODIGO_ELEMENTO) and whose own update
  ''' type is Desatendido. It rebuilds the bundle's purchase price as the sum of quantity ×
  ''' component price over all its components and saves it through UPDATE_PRECIO_COMPRA. That call
  ''' cascades again for the bundle's code, so the change travels up through bundles of bundles.
  ''' Bundles of other types keep their price, and all of it runs on trs.
  ''' </summary>
  Public Shared Sub UPDATE_CASCADA_PRECIO_COMPRA_BULTOS(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String)
    Dim dt As New DataTable

    ' An adapter given an already open connection leaves it open. Transaction is set on
    ' SelectCommand because SqlClient refuses a command that lacks the pending transaction of its
    ' connection.
    Using da As New SqlClient.SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO_ELEMENTO = @CODIGO_ELEMENTO", trs.Connection)
      da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      da.SelectCommand.Parameters.AddWithValue("@CODIGO_ELEMENTO", codigo)
      da.SelectCommand.Transaction = trs
      da.Fill(dt)

      ' The rows are fully loaded into dt before the loop, so the nested commands can use the same
      ' connection with no reader left open on it.
      For Each dr As DataRow In dt.Rows
        Dim codigo_bulto As String = dr("CODIGO").ToString
        Dim tipo_actualizacion_precio_compra As mTiposGeneral.TiposActualizacionPrecioCompraENUM

        ' A bundle code missing from the table gives Nothing, which CType turns into the enum's
        ' zero member, so that bundle is skipped.
        Using cmd As New SqlClient.SqlCommand("SELECT TIPO_ACTUALIZACION_PRECIO_COMPRA FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@CODIGO", codigo_bulto)
          tipo_actualizacion_precio_compra = CType(cmd.ExecuteScalar, mTiposGeneral.TiposActualizacionPrecioCompraENUM)
        End Using

        If tipo_actualizacion_precio_compra = mTiposGeneral.TiposActualizacionPrecioCompraENUM.Desatendido Then
          Dim precio_compra_bulto As Decimal = 0
          ' Loads all components of the bundle, not only the changed one, because the price is
          ' rebuilt from scratch.
          Using da2 As New SqlClient.SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_BULTOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection)
            da2.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            da2.SelectCommand.Parameters.AddWithValue("@CODIGO", codigo_bulto)
            da2.SelectCommand.Transaction = trs
            Dim dt2 As New DataTable
            da2.Fill(dt2)

            For Each dr2 As DataRow In dt2.Rows
              Dim codigo_item As String = dr2("CODIGO_ELEMENTO").ToString
              Dim cantidad_item As Decimal = CDec(dr2("CANTIDAD"))
              Dim precio_compra_item As Decimal

              ' ISNULL makes a component with no price count as 0. A component code absent from
              ' the table makes ExecuteScalar return Nothing, which CDec also turns into 0.
              Using cmd As New SqlClient.SqlCommand("SELECT ISNULL(PRECIO_COMPRA, 0) AS PRECIO_COMPRA FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
                cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                cmd.Parameters.AddWithValue("@CODIGO", codigo_item)
                precio_compra_item = CDec(cmd.ExecuteScalar)
              End Using

              ' For example, component A ×6 at 2.50 and component C ×1 at 4.00 give 6 × 2.50 + 1 ×
              ' 4.00 = 19.00.
              precio_compra_bulto += cantidad_item * precio_compra_item
            Next

          End Using
          ' Appends a line to the shared LOG_STRING_BUILDER_GT. The format shows at least two and
          ' at most four decimals, so 19 prints as 19.00 and 1234.5678 as 1,234.5678.
          LOG_STRING_BUILDER_GT.Append("Seactualizó el precio de compra del Item " & codigo_bulto & " a $ " & Format(precio_compra_bulto, "#,###,##0.00##") & vbCrLf & vbCrLf)
          ' The bundle's cost date becomes the current time, and UPDATE_PRECIO_COMPRA applies the
          ' bundle's own markup to the new price.
          UPDATE_PRECIO_COMPRA(trs, codigo_bulto, precio_compra_bulto, Date.Now)
        End If
      Next

    End Using
  End Sub

  ''' <summary>
  ''' Applies the prices of one purchase invoice to items whose purchase price updates as
  ''' Desatendido. The invoice lines are read first on a separate connection, and the updates then
  ''' run in one transaction that this method opens and commits. So the invoice is applied
  ''' completely or, if an exception escapes, not at all, because disposing the connection rolls
  ''' back an uncommitted transaction.
  ''' </summary>
  Public Shared Sub ACTUALIZA_PRECIO_COMPRA_DESATENDIDO(ByVal registro_compras_facturas As Integer)
    Dim dt As New DataTable
    ' f, the invoice date, serves both as the freshness test and as the new cost date.
    Dim f As Date = oCOMPRAS_FACTURAS.SELECT_FECHA(registro_compras_facturas)

    ' The adapter opens and closes its own connection. Lines come ordered by RENGLON, so when an
    ' invoice lists the same item twice, the later line is applied last and its price remains.
    Using da As New SqlClient.SqlDataAdapter("SELECT * FROM COMPRAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND REGISTRO = @REGISTRO_COMPRAS_FACTURAS ORDER BY RENGLON", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      da.SelectCommand.Parameters.AddWithValue("@REGISTRO_COMPRAS_FACTURAS", registro_compras_facturas)
      da.Fill(dt)
    End Using

    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()
      ' Every command below must carry trs, since the connection now has a pending transaction.
      Dim trs As SqlClient.SqlTransaction = cnn.BeginTransaction

      For Each dr As DataRow In dt.Rows
        Dim tipo_concepto As mTiposGeneral.TiposConceptoCompraENUM = CType(dr("TIPO_CONCEPTO"), mTiposGeneral.TiposConceptoCompraENUM)

        ' Only lines whose concept is ItemVenta refer to item codes; lines with any other concept
        ' are skipped.
        If tipo_concepto <> mTiposGeneral.TiposConceptoCompraENUM.ItemVenta Then
          Continue For
        End If

        ' The line's CODIGO is looked up inside trs, so a price written by an earlier line of this
        ' invoice is visible.
        Using cmd As New SqlClient.SqlCommand("SELECT * FROM TABLA_ITEMS_VENTA WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", trs.Connection, trs)
          cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
          cmd.Parameters.AddWithValue("@CODIGO", dr("CODIGO").ToString)

          Dim drTItem As SqlClient.SqlDataReader

          drTItem = cmd.ExecuteReader()
          ' Read is not checked, so a line whose code is missing from the table throws on the
          ' first column access.
          drTItem.Read()

          Dim tipo_actualizacion_precio_compra As mTiposGeneral.TiposActualizacionPrecioCompraENUM = CType(drTItem("TIPO_ACTUALIZACION_PRECIO_COMPRA"), mTiposGeneral.TiposActualizacionPrecioCompraENUM)

          If tipo_actualizacion_precio_compra = mTiposGeneral.TiposActualizacionPrecioCompraENUM.Desatendido Then
            Dim fecha_costo As Date
            ' A NULL cost date is replaced by a fixed early date, so any normal invoice date
            ' passes the freshness test below.
            If drTItem("FECHA_COSTO") IsNot DBNull.Value Then
              fecha_costo = CDate(drTItem("FECHA_COSTO"))
            Else
              fecha_costo = #1/1/1900 0:00:00#
            End If
            Dim porcentaje_costo As Decimal = CDec(drTItem("PORCENTAJE_COSTO"))
            ' The reader must be closed before UPDATE_PRECIO_COMPRA sends commands on the same
            ' connection. An open reader blocks other commands on a connection unless multiple
            ' active result sets are enabled.
            drTItem.Close()

            ' An invoice dated before the item's current cost date is skipped, so an older invoice
            ' entered late does not overwrite a newer cost. An invoice dated on the same day as
            ' the cost date is still applied.
            If f >= fecha_costo Then
              Dim dt2 As New DataTable
              Using da2 As New SqlClient.SqlDataAdapter("SELECT * FROM TABLA_ITEMS_VENTA_PRECIOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND CODIGO = @CODIGO", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                da2.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                da2.SelectCommand.Parameters.AddWithValue("@CODIGO", dr("CODIGO").ToString)
                da2.Fill(dt2)
              End Using
              ' The unit purchase price is the line price minus its discount, divided by the
              ' purchase-unit coefficient, then passed to Redondeo with 4. For example, price 120,
              ' discount 20 and coefficient 3 give 100 / 3 = 33.3333…; a zero coefficient raises
              ' DivideByZeroException on Decimal.
              Dim precio_compra As Decimal = Redondeo((CDec(dr("PRECIO")) - CDec(dr("IMPORTE_BONIFICACION"))) / CDec(dr("COEFICIENTE_UNIDAD_MEDIDA")), 4)

              LOG_STRING_BUILDER_GT.Append("Seactualizó el precio de compra del Item " & dr("CODIGO").ToString & " a $ " & Format(precio_compra, "#,###,##0.00##") & vbCrLf & vbCrLf)

              ' Stores the price with the invoice date as the cost date. UPDATE_PRECIO_COMPRA then
              ' applies the stored markup and cascades to the containing bundles, all inside trs.
              UPDATE_PRECIO_COMPRA(trs, dr("CODIGO").ToString, precio_compra, f)
            End If
          End If
          ' Closes the reader on the paths that skipped the earlier close; closing an already
          ' closed SqlDataReader has no effect.
          drTItem.Close()

        End Using
      Next

      ' Commits once, after the whole loop; none of the changes are visible to other connections
      ' before this point.
      trs.Commit()
    End Using
  End Sub

  ''' <summary>
  ''' Sets F_MODI to a time chosen by the caller and leaves USUARIO unchanged.
  ''' </summary>
  Public Shared Sub UPDATE_F_MODI(ByVal trs As SqlClient.SqlTransaction, ByVal codigo As String, ByVal f_modi As Date)

    Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA SET " & _
                                          "F_MODI = @F_MODI WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@F_MODI", f_modi)

      cmd.ExecuteNonQuery()

    End Using

  End Sub

  ''' <summary>
  ''' Writes the gondola code, the only column INSERT always leaves NULL, for one item inside trs.
  ''' </summary>
  Public Shared Sub UPDATE_CODIGO_GONDOLA(ByVal trs As SqlClient.SqlTransaction, _
                                          ByVal codigo As String, _
                                          ByVal codigo_gondola As Short)
    Using cmd As New SqlClient.SqlCommand("UPDATE " & _
                                          "TABLA_ITEMS_VENTA " & _
                                          "SET " & _
                                          "CODIGO_GONDOLA = @CODIGO_GONDOLA " & _
                                          "WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@CODIGO_GONDOLA", codigo_gondola)

      cmd.ExecuteNonQuery()

    End Using
  End Sub

  ''' <summary>
  ''' Changes only the barcode text. TIPO_CODIGO_BARRA keeps its stored value, and that value
  ''' decides which matching rule in SELECT_CODIGO_POR_CODIGO_BARRAS finds the item.
  ''' </summary>
  Public Shared Sub UPDATE_CODIGO_BARRAS(ByVal trs As SqlClient.SqlTransaction, _
                                         ByVal codigo As String, _
                                         ByVal codigo_barras As String)
    Using cmd As New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA SET " & _
                                          "CODIGO_BARRAS = @CODIGO_BARRAS WHERE " & _
                                          "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                          "CODIGO = @CODIGO", trs.Connection, trs)
      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@CODIGO_BARRAS", codigo_barras)

      cmd.ExecuteNonQuery()
    End Using
  End Sub

  ''' <summary>
  ''' A missing code gives the enum's zero member through CType of Nothing.
  ''' </summary>
  Public Shared Function SELECT_TIPO_CODIGO_BARRAS(ByVal codigo As String) As mTiposGeneral.TiposCodigoBarraENUM
    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT TIPO_CODIGO_BARRA FROM TABLA_ITEMS_VENTA WHERE " & _
                                            "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                            "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        SELECT_TIPO_CODIGO_BARRAS = CType(cmd.ExecuteScalar, mTiposGeneral.TiposCodigoBarraENUM)

      End Using
    End Using
  End Function
  

  ''' <summary>
  ''' Activates or deactivates an item, stamping F_MODI and USUARIO the same way UPDATE does; the
  ''' row stays in the table either way.
  ''' </summary>
  Public Shared Sub UPDATE_ACTIVO(ByVal trs As SqlClient.SqlTransaction, _
                                  ByVal codigo As String, _
                                  ByVal activo As Boolean)
    Using cmd As New SqlClient.SqlCommand("UPDATE 
                                   TABLA_ITEMS_VENTA 
                                   SET 
                                   ACTIVO = @ACTIVO, 
                                   F_MODI = @F_MODI, 
                                   USUARIO = @USUARIO
                                   WHERE
                                   REGISTRO_CUIT = @REGISTRO_CUIT AND 
                                   CODIGO = @CODIGO", trs.Connection, trs)

      cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      cmd.Parameters.AddWithValue("@CODIGO", codigo)
      cmd.Parameters.AddWithValue("@ACTIVO", activo)
      cmd.Parameters.AddWithValue("@F_MODI", Date.Now)
      cmd.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)

      cmd.ExecuteNonQuery()

    End Using

  End Sub

  ''' <summary>
  ''' A missing item gives False through CBool(Nothing); a NULL flag throws.
  ''' </summary>
  Public Shared Function SELECT_ACTIVO(ByVal codigo As String) As Boolean

    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      cnn.Open()

      Using cmd As New SqlClient.SqlCommand("SELECT ACTIVO FROM TABLA_ITEMS_VENTA WHERE " & _
                                           "REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                           "CODIGO = @CODIGO", cnn)
        cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        cmd.Parameters.AddWithValue("@CODIGO", codigo)

        Return CBool(cmd.ExecuteScalar)
      End Using
    End Using
  End Function

  ''' <summary>
  ''' Returns a table with zero or one row, since the key is company plus code. The row includes the
  ''' description columns added by the joins in SQL.
  ''' </summary>
  Public Shared Function SELECT_DATATABLE(ByVal codigo As String) As DataTable
    Dim dt As New DataTable

    ' The WHERE clause qualifies both columns with the table name because TABLA_CUENTAS_COSTOS
    ' also has REGISTRO_CUIT and CODIGO. The adapter opens and closes its own connection from the
    ' connection string.
    Using da As New SqlClient.SqlDataAdapter(SQL & " WHERE TABLA_ITEMS_VENTA.REGISTRO_CUIT = @REGISTRO_CUIT AND TABLA_ITEMS_VENTA.CODIGO = @CODIGO", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
      da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
      da.SelectCommand.Parameters.AddWithValue("@CODIGO", codigo)
      da.Fill(dt)
    End Using

    Return dt
  End Function

End Class
