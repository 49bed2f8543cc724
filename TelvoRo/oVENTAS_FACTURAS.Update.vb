' Saves an edit to an existing sales invoice inside a transaction the caller supplies. UPDATE
' first looks up the linked stock and treasury entries and clears dependent records: the stock
' entry, the invoice-to-invoice links and, for current-account sales, the applied credit. It then
' rewrites the header row and rebuilds the items, associated vouchers, taxes, errors and links
' from the caller's dataset. Finally it reapplies the credit and re-creates the stock entry when
' the new data calls for them. The sign from the comprobante type flows into every stored amount,
' so credit notes end up negative in both the header and the children.
Partial Public Class oVENTAS_FACTURAS

#Region "UPDATE"

  ''' <summary>
  ''' Runs entirely inside trs and neither commits nor rolls back, so a failure at any step leaves
  ''' the caller to roll back. Integer.MinValue and Short.MinValue in the key and number arguments,
  ''' and Nothing in the date and Byte arguments, mean "no value" and are written as NULL. The
  ''' caller's dataset is modified: item amounts and, for a negative sign, tax amounts are
  ''' multiplied in place. This means the dataset is not in its original form after the call.
  ''' </summary>
  Public Shared Sub UPDATE(ByVal trs As SqlClient.SqlTransaction, ByVal numero_local As Byte, ByVal registro As Integer, ByVal tipo_regimen As mTiposGeneral.TiposRegimenFacturacionENUM, ByVal tipo_forma_emision As mTiposGeneral.TiposFormaEmisionFacturaENUM, ByVal fecha As Date, ByVal tipo_comprobante As Short, ByVal letra As String, ByVal Numero1 As Integer, ByVal numero2 As Integer, ByVal numero_cliente As Integer, ByVal condicion_iva As mTiposGeneral.TiposCondicionIVAClientesENUM, ByVal tipo_documento As Short, ByVal numero_documento As String, ByVal nombre As String, ByVal calle As String, ByVal numero_casa As String, ByVal piso As String, ByVal dpto As String, ByVal localidad As String, ByVal cp As String, ByVal codigo_provincia As Short, ByVal mail As String, ByVal tipo_condicion_venta As mTiposGeneral.TiposCondicionVentaENUM, ByVal tipo_concepto_fe As Byte, ByVal fecha_desde As Date, ByVal fecha_hasta As Date, ByVal fecha_vence As Date, ByVal porcentaje_descuento As Decimal, ByVal importe_descuento As Decimal, ByVal importe_gravado As Decimal, ByVal importe_exento As Decimal, ByVal importe_no_gravado As Decimal, ByVal importe_iva As Decimal, ByVal importe_impuestos_internos As Decimal, ByVal importe_impuesto_iclygn As Decimal, ByVal importe_impuesto_th As Decimal, ByVal importe_percepcion_iva_no_categorizado As Decimal, ByVal importe_percepcion_iva As Decimal, ByVal importe_percepcion_iibb As Decimal, ByVal importe_percepcion_municipal As Decimal, ByVal importe_tasa_forestal As Decimal, ByVal importe_otros_tributos As Decimal, ByVal importe_total As Decimal, ByVal importe_contado As Decimal, ByVal redondeo_contable As Decimal, ByVal redondeo_fiscal As Decimal, ByVal descripcion As String, ByVal numero_vendedor As Integer, ByVal tipo_control_entrega As mTiposGeneral.TiposControlEntregaFacturaVentaENUM, ByVal numero_almacen As Short, ByVal numero_cae As String, ByVal fecha_vencimiento_cae As Date, ByVal importe_pagado As Decimal, ByVal importe_otros_creditos As Decimal, ByVal numero_caja As Short, ByVal numero_cierre_caja As Integer, ByVal numero_local_nc As Integer, ByVal registro_factura_nc As Integer, ByVal registro_presupuesto As Integer, ByVal hoja As Byte, ByVal hojas As Byte, ByVal registro_primer_ejemplar As Integer, ByVal numero_unidad_negocio As Byte, ByVal numero_establecimiento As Short, ByVal tipo_moneda As mTiposGeneral.TiposMonedaENUM, ByVal cotizacion_moneda As Decimal, ByVal anulado As Boolean, ByVal dsVENTAS_FACTURAS As DataSetVENTAS_FACTURAS, ByVal dtVENTAS_FACTURAS_ERRORES As DataTable, ByVal dsASIENTOS_TESORERIA As DataSetASIENTOS_TESORERIA, ByVal RetencionSufridaIVA As mTiposGeneral.TRetencionSufridaIVA)
    Dim signo As Integer = oTIPOS_COMPROBANTE.SELECT_SIGNO(tipo_comprobante) 'en caso de que sea NC, me da -1
    ' Both entry registers are looked up before anything is deleted or rewritten. A result of 0 is
    ' treated below as "no entry exists".
    Dim registro_asiento_tesorero As Integer = oASIENTOS_TESORERIA.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosTesoreriaENUM.Ventas, numero_local, registro)
    Dim registro_asiento_stock As Integer = oASIENTOS_STOCK.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosStockENUM.FacturaVenta, numero_local, registro)

    ' The old stock entry is always removed. It is rebuilt at the end only when
    ' tipo_control_entrega is Factura, so any other control type leaves the invoice without one.
    If registro_asiento_stock <> 0 Then
      oASIENTOS_STOCK.DELETE(trs, numero_local, registro_asiento_stock)
    End If

    Dim cmS As String

    ' Loads the existing link rows and deletes them one at a time through
    ' oVENTAS_FACTURAS_FACTURAS.DELETE rather than with a bulk DELETE. This way each call gets the
    ' link's renglon and target invoice keys. The links are re-inserted from dsVENTAS_FACTURAS
    ' near the end.
    Using da As New SqlClient.SqlDataAdapter("SELECT * FROM VENTAS_FACTURAS_FACTURAS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection)
      ' SqlClient refuses to run a command on a connection with a pending local transaction unless
      ' the command is enlisted, so the adapter's select command needs trs set explicitly.
      da.SelectCommand.Transaction = trs
      da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      da.SelectCommand.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      da.SelectCommand.Parameters.AddWithValue("@REGISTRO", registro)
      ' A fresh typed table, separate from dsVENTAS_FACTURAS, so the rows being deleted are the
      ' stored ones and not the caller's new set.
      Dim dt As New DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURASDataTable
      da.Fill(dt)
      For Each dr As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURASRow In dt.Rows
        oVENTAS_FACTURAS_FACTURAS.DELETE(trs, numero_local, registro, dr.RENGLON, dr.NUMERO_LOCAL_FACTURA, dr.REGISTRO_FACTURA, dr.RENGLON_FACTURA)
      Next
    End Using

    ' Checked before the header is rewritten, so the condition tested is the one saved before this
    ' edit. The matching reapplication after the items are written tests the new
    ' tipo_condicion_venta instead. This covers a switch in either direction between current
    ' account and another condition.
    If SELECT_CONDICION_VENTA(numero_local, registro) = mTiposGeneral.TiposCondicionVentaENUM.CuentaCorriente Then
      REVERTIR_IMPUTACION_FACTURA_NC(trs, numero_local, registro)
    End If

    ' Four cases. If an entry exists and there is a cash amount, it is updated. If an entry exists
    ' and the cash amount is zero, it is deleted. If no entry exists and there is a cash amount,
    ' one is inserted. If neither, nothing happens. Only zero versus nonzero of importe_contado
    ' matters here, so its sign is irrelevant.
    If registro_asiento_tesorero <> 0 Then

      If importe_contado <> 0 Then
        ' The treasury amount passed is importe_pagado as given, without signo applied. This
        ' differs from the header, where IMPORTE_PAGADO is stored multiplied by signo.
        oASIENTOS_TESORERIA.UPDATE(trs, numero_local, registro_asiento_tesorero, mTiposGeneral.TiposMovimientosTesoreriaENUM.Ventas, numero_local, registro, tipo_comprobante, fecha, oTIPOS_COMPROBANTE.SELECT_DESCRIPCION_CORTA(tipo_comprobante), letra, Numero1, numero2, numero_cliente, Integer.MinValue, tipo_documento, numero_documento, nombre, descripcion, importe_pagado, tipo_moneda, cotizacion_moneda, dsASIENTOS_TESORERIA, RetencionSufridaIVA, Nothing, Nothing, Nothing)
      Else
        ' The text argument accompanies the deletion of the entry when the invoice no longer has a
        ' cash portion.
        oASIENTOS_TESORERIA.DELETE(trs, numero_local, registro_asiento_tesorero, "ACTUALIZA FACTURA CONTADO")
      End If
    Else
      If importe_contado <> 0 Then
        ' The returned register is kept in registro_asiento_tesorero.
        registro_asiento_tesorero = oASIENTOS_TESORERIA.INSERT(trs, mTiposGeneral.TiposMovimientosTesoreriaENUM.Ventas, mDB.P_NUMERO_LOCAL, registro, tipo_comprobante, fecha, oTIPOS_COMPROBANTE.SELECT_DESCRIPCION_CORTA(tipo_comprobante), letra, Numero1, numero2, numero_cliente, Integer.MinValue, tipo_documento, numero_documento, nombre, descripcion, importe_pagado, tipo_moneda, cotizacion_moneda, numero_caja, numero_cierre_caja, dsASIENTOS_TESORERIA, RetencionSufridaIVA, Nothing, Nothing, Nothing, Nothing)
      End If
    End If

    ' Every editable header column is overwritten in one statement. The row is matched on
    ' REGISTRO_CUIT, numero_local and registro, and those key columns are not in the SET list, so
    ' an update can never move the invoice to another key.
    cmS = "UPDATE " & _
          "VENTAS_FACTURAS " & _
          "SET " & _
          "REGISTRO_PRIMER_EJEMPLAR = @REGISTRO_PRIMER_EJEMPLAR, " & _
          "TIPO_REGIMEN_FACTURACION = @TIPO_REGIMEN_FACTURACION, " & _
          "TIPO_FORMA_EMISION = @TIPO_FORMA_EMISION, " & _
          "FECHA = @FECHA, " & _
          "CONDICION_IVA_EMPRESA = @CONDICION_IVA_EMPRESA, " & _
          "TIPO_COMPROBANTE = @TIPO_COMPROBANTE, " & _
          "LETRA = @LETRA, " & _
          "NUMERO1 = @NUMERO1, " & _
          "NUMERO2 = @NUMERO2, " & _
          "NUMERO_LOCAL_FACTURA = @NUMERO_LOCAL_FACTURA, " & _
          "REGISTRO_FACTURA = @REGISTRO_FACTURA, " & _
          "NUMERO_CLIENTE = @NUMERO_CLIENTE, " & _
          "CONDICION_IVA = @CONDICION_IVA, " & _
          "TIPO_DOCUMENTO = @TIPO_DOCUMENTO, " & _
          "NUMERO_DOCUMENTO = @NUMERO_DOCUMENTO, " & _
          "NOMBRE = @NOMBRE, " & _
          "CALLE = @CALLE, " & _
          "NUMERO_CASA = @NUMERO_CASA, " & _
          "PISO = @PISO, " & _
          "DPTO = @DPTO, " & _
          "LOCALIDAD = @LOCALIDAD, " & _
          "CP = @CP, " & _
          "CODIGO_PROVINCIA = @CODIGO_PROVINCIA, " & _
          "CONDICION_VENTA = @CONDICION_VENTA, " & _
          "MAIL = @MAIL, " & _
          "TIPO_CONCEPTO_FE = @TIPO_CONCEPTO_FE, " & _
          "FECHA_DESDE = @FECHA_DESDE, " & _
          "FECHA_HASTA = @FECHA_HASTA, " & _
          "FECHA_VENCE = @FECHA_VENCE, " & _
          "PORCENTAJE_DESCUENTO = @PORCENTAJE_DESCUENTO, " & _
          "IMPORTE_DESCUENTO = @IMPORTE_DESCUENTO, " & _
          "IMPORTE_GRAVADO = @IMPORTE_GRAVADO, " & _
          "IMPORTE_EXENTO = @IMPORTE_EXENTO, " & _
          "IMPORTE_NO_GRAVADO = @IMPORTE_NO_GRAVADO, " & _
          "IMPORTE_IVA = @IMPORTE_IVA, " & _
          "IMPORTE_IMPUESTOS_INTERNOS = @IMPORTE_IMPUESTOS_INTERNOS, " & _
          "IMPORTE_IMPUESTO_ICLYGN = @IMPORTE_IMPUESTO_ICLYGN, " & _
          "IMPORTE_IMPUESTO_TH = @IMPORTE_IMPUESTO_TH, " & _
          "IMPORTE_PERCEPCION_IVA = @IMPORTE_PERCEPCION_IVA, " & _
          "IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = @IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, " & _
          "IMPORTE_PERCEPCION_IIBB = @IMPORTE_PERCEPCION_IIBB, " & _
          "IMPORTE_PERCEPCION_MUNICIPAL = @IMPORTE_PERCEPCION_MUNICIPAL, " & _
          "IMPORTE_TASA_FORESTAL = @IMPORTE_TASA_FORESTAL, " & _
          "IMPORTE_OTROS_TRIBUTOS = @IMPORTE_OTROS_TRIBUTOS, " & _
          "IMPORTE_TOTAL = @IMPORTE_TOTAL, " & _
          "IMPORTE_CONTADO = @IMPORTE_CONTADO, " & _
          "REDONDEO_CONTABLE = @REDONDEO_CONTABLE, " & _
          "REDONDEO_FISCAL = @REDONDEO_FISCAL, " & _
          "DESCRIPCION = @DESCRIPCION, " & _
          "NUMERO_VENDEDOR = @NUMERO_VENDEDOR, " & _
          "TIPO_CONTROL_ENTREGA = @TIPO_CONTROL_ENTREGA, " & _
          "NUMERO_ALMACEN = @NUMERO_ALMACEN, " & _
          "IMPORTE_PAGADO = @IMPORTE_PAGADO, " & _
          "IMPORTE_OTROS_CREDITOS = @IMPORTE_OTROS_CREDITOS, " & _
          "NUMERO_CAEI = @NUMERO_CAEI, " & _
          "FECHA_VENCE_CAEI = @FECHA_VENCE_CAEI, " & _
          "HOJA = @HOJA, " & _
          "HOJAS = @HOJAS, " & _
          "NUMERO_CAJA = @NUMERO_CAJA, " & _
          "NUMERO_CIERRE_CAJA = @NUMERO_CIERRE_CAJA, " & _
          "NUMERO_UNIDAD_NEGOCIO = @NUMERO_UNIDAD_NEGOCIO, " & _
          "NUMERO_ESTABLECIMIENTO = @NUMERO_ESTABLECIMIENTO, " & _
          "TIPO_MONEDA = @TIPO_MONEDA, " & _
          "COTIZACION_MONEDA = @COTIZACION_MONEDA, " & _
          "ANULADO = @ANULADO, " & _
          "F_MODI = @F_MODI, " & _
          "USUARIO = @USUARIO, " & _
          "TERMINAL = @TERMINAL " & _
          "WHERE REGISTRO_CUIT = @WHERE_REGISTRO_CUIT " & _
          "AND NUMERO_LOCAL = @WHERE_NUMERO_LOCAL " & _
          "AND REGISTRO = @WHERE_REGISTRO"

    ' Built with trs so the update joins the same transaction as the deletions above.
    Using cm As New SqlClient.SqlCommand(cmS, trs.Connection, trs)

      cm.Parameters.AddWithValue("@REGISTRO_PRIMER_EJEMPLAR", registro_primer_ejemplar)
      cm.Parameters.AddWithValue("@TIPO_REGIMEN_FACTURACION", tipo_regimen)
      cm.Parameters.AddWithValue("@TIPO_FORMA_EMISION", tipo_forma_emision)
      cm.Parameters.AddWithValue("@FECHA", fecha)
      ' The company's IVA condition is re-read on every save from oTABLA_CUITS and not taken from
      ' the caller.
      cm.Parameters.AddWithValue("@CONDICION_IVA_EMPRESA", oTABLA_CUITS.SELECT_CONDICION_IVA(mDB.REGISTRO_CUIT))
      cm.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
      cm.Parameters.AddWithValue("@LETRA", letra)
      cm.Parameters.AddWithValue("@NUMERO1", Numero1)
      cm.Parameters.AddWithValue("@NUMERO2", numero2)
      ' Integer.MinValue in registro_factura_nc means no referenced invoice. Both the local and
      ' the register columns are then set to NULL together, and numero_local_nc is ignored.
      If registro_factura_nc <> Integer.MinValue Then
        cm.Parameters.AddWithValue("NUMERO_LOCAL_FACTURA", numero_local_nc)
        cm.Parameters.AddWithValue("@REGISTRO_FACTURA", registro_factura_nc)
      Else
        cm.Parameters.AddWithValue("NUMERO_LOCAL_FACTURA", DBNull.Value)
        cm.Parameters.AddWithValue("@REGISTRO_FACTURA", DBNull.Value)
      End If
      If registro_presupuesto <> Integer.MinValue Then
        cm.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", registro_presupuesto)
      Else
        cm.Parameters.AddWithValue("@REGISTRO_PRESUPUESTO", DBNull.Value)
      End If
      ' Integer.MinValue in numero_cliente means no customer, stored as NULL.
      If numero_cliente <> Integer.MinValue Then
        cm.Parameters.AddWithValue("@NUMERO_CLIENTE", numero_cliente)
      Else
        cm.Parameters.AddWithValue("@NUMERO_CLIENTE", DBNull.Value)
      End If
      cm.Parameters.AddWithValue("@CONDICION_IVA", condicion_iva)
      cm.Parameters.AddWithValue("@TIPO_DOCUMENTO", tipo_documento)
      ' When tipo_documento is 99, NUMERO_DOCUMENTO is stored as NULL whatever numero_documento
      ' holds.
      If tipo_documento <> 99 Then
        cm.Parameters.AddWithValue("@NUMERO_DOCUMENTO", numero_documento)
      Else
        cm.Parameters.AddWithValue("@NUMERO_DOCUMENTO", DBNull.Value)
      End If
      cm.Parameters.AddWithValue("@NOMBRE", nombre)
      cm.Parameters.AddWithValue("@CALLE", calle)
      cm.Parameters.AddWithValue("@NUMERO_CASA", numero_casa)
      cm.Parameters.AddWithValue("@PISO", piso)
      cm.Parameters.AddWithValue("@DPTO", dpto)
      cm.Parameters.AddWithValue("@LOCALIDAD", localidad)
      cm.Parameters.AddWithValue("@CP", cp)
      If codigo_provincia <> Short.MinValue Then
        cm.Parameters.AddWithValue("@CODIGO_PROVINCIA", codigo_provincia)
      Else
        cm.Parameters.AddWithValue("@CODIGO_PROVINCIA", DBNull.Value)
      End If
      cm.Parameters.AddWithValue("@CONDICION_VENTA", tipo_condicion_venta)
      cm.Parameters.AddWithValue("@MAIL", mail)
      cm.Parameters.AddWithValue("@TIPO_CONCEPTO_FE", tipo_concepto_fe)
      ' For a Date, Nothing is the default value 1/1/0001. Passing an unset date therefore stores
      ' NULL instead of that value, and the same holds for the other optional dates below.
      If fecha_desde <> Nothing Then
        cm.Parameters.AddWithValue("@FECHA_DESDE", fecha_desde)
      Else
        cm.Parameters.AddWithValue("@FECHA_DESDE", DBNull.Value)
      End If
      If fecha_hasta <> Nothing Then
        cm.Parameters.AddWithValue("@FECHA_HASTA", fecha_hasta)
      Else
        cm.Parameters.AddWithValue("@FECHA_HASTA", DBNull.Value)
      End If
      If fecha_vence <> Nothing Then
        cm.Parameters.AddWithValue("@FECHA_VENCE", fecha_vence)
      Else
        cm.Parameters.AddWithValue("@FECHA_VENCE", DBNull.Value)
      End If
      ' The percentage keeps its sign and the amounts below take signo. For example, a credit note
      ' with signo -1 and importe_total 1210 stores IMPORTE_TOTAL as -1210, while a 10 percent
      ' discount stays 10.
      cm.Parameters.AddWithValue("@PORCENTAJE_DESCUENTO", porcentaje_descuento)
      cm.Parameters.AddWithValue("@IMPORTE_DESCUENTO", importe_descuento * signo)
      cm.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado * signo)
      cm.Parameters.AddWithValue("@IMPORTE_EXENTO", importe_exento * signo)
      cm.Parameters.AddWithValue("@IMPORTE_NO_GRAVADO", importe_no_gravado * signo)
      cm.Parameters.AddWithValue("@IMPORTE_IVA", importe_iva * signo)
      cm.Parameters.AddWithValue("@IMPORTE_IMPUESTOS_INTERNOS", importe_impuestos_internos * signo)
      cm.Parameters.AddWithValue("@IMPORTE_IMPUESTO_ICLYGN", importe_impuesto_iclygn * signo)
      cm.Parameters.AddWithValue("@IMPORTE_IMPUESTO_TH", importe_impuesto_th * signo)
      cm.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO", importe_percepcion_iva_no_categorizado * signo)
      cm.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IVA", importe_percepcion_iva * signo)
      cm.Parameters.AddWithValue("@IMPORTE_PERCEPCION_IIBB", importe_percepcion_iibb * signo)
      cm.Parameters.AddWithValue("@IMPORTE_PERCEPCION_MUNICIPAL", importe_percepcion_municipal * signo)
      cm.Parameters.AddWithValue("@IMPORTE_TASA_FORESTAL", importe_tasa_forestal * signo)
      cm.Parameters.AddWithValue("@IMPORTE_OTROS_TRIBUTOS", importe_otros_tributos * signo)
      cm.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total * signo)
      ' Stored signed, unlike the unsigned test on importe_contado that chose the treasury action
      ' above.
      cm.Parameters.AddWithValue("@IMPORTE_CONTADO", importe_contado * signo)
      cm.Parameters.AddWithValue("@REDONDEO_CONTABLE", redondeo_contable * signo)
      cm.Parameters.AddWithValue("@REDONDEO_FISCAL", redondeo_fiscal * signo)
      cm.Parameters.AddWithValue("@DESCRIPCION", descripcion)
      If numero_vendedor <> Integer.MinValue Then
        cm.Parameters.AddWithValue("@NUMERO_VENDEDOR", numero_vendedor)
      Else
        cm.Parameters.AddWithValue("@NUMERO_VENDEDOR", DBNull.Value)
      End If
      cm.Parameters.AddWithValue("@TIPO_CONTROL_ENTREGA", tipo_control_entrega)
      If numero_almacen <> Short.MinValue Then
        cm.Parameters.AddWithValue("@NUMERO_ALMACEN", numero_almacen)
      Else
        cm.Parameters.AddWithValue("@NUMERO_ALMACEN", DBNull.Value)
      End If
      ' Paid and other-credit amounts are signed the same way as the totals.
      cm.Parameters.AddWithValue("@IMPORTE_PAGADO", importe_pagado * signo)
      cm.Parameters.AddWithValue("@IMPORTE_OTROS_CREDITOS", importe_otros_creditos * signo)
      cm.Parameters.AddWithValue("@NUMERO_CAEI", numero_cae)
      If fecha_vencimiento_cae <> Nothing Then
        cm.Parameters.AddWithValue("@FECHA_VENCE_CAEI", fecha_vencimiento_cae)
      Else
        cm.Parameters.AddWithValue("@FECHA_VENCE_CAEI", DBNull.Value)
      End If
      cm.Parameters.AddWithValue("@HOJA", hoja)
      cm.Parameters.AddWithValue("@HOJAS", hojas)
      If numero_caja <> Short.MinValue Then
        cm.Parameters.AddWithValue("@NUMERO_CAJA", numero_caja)
      Else
        cm.Parameters.AddWithValue("@NUMERO_CAJA", DBNull.Value)
      End If
      If numero_cierre_caja <> Integer.MinValue Then
        cm.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", numero_cierre_caja)
      Else
        cm.Parameters.AddWithValue("@NUMERO_CIERRE_CAJA", DBNull.Value)
      End If
      ' For a Byte, Nothing is 0, so business unit 0 is stored as NULL and cannot be saved as an
      ' actual 0.
      If numero_unidad_negocio <> Nothing Then
        cm.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", numero_unidad_negocio)
      Else
        cm.Parameters.AddWithValue("@NUMERO_UNIDAD_NEGOCIO", DBNull.Value)
      End If
      If numero_establecimiento <> Short.MinValue Then
        cm.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", numero_establecimiento)
      Else
        cm.Parameters.AddWithValue("@NUMERO_ESTABLECIMIENTO", DBNull.Value)
      End If
      cm.Parameters.AddWithValue("@TIPO_MONEDA", tipo_moneda)
      cm.Parameters.AddWithValue("@COTIZACION_MONEDA", cotizacion_moneda)
      cm.Parameters.AddWithValue("@ANULADO", anulado)
      ' The audit columns are set from the current clock, the session user in mDB and the machine
      ' name on every update.
      cm.Parameters.AddWithValue("@F_MODI", Date.Now)
      cm.Parameters.AddWithValue("@USUARIO", mDB.USUARIO)
      cm.Parameters.AddWithValue("@TERMINAL", Environment.MachineName)
      cm.Parameters.AddWithValue("@WHERE_REGISTRO_CUIT", REGISTRO_CUIT)
      cm.Parameters.AddWithValue("@WHERE_NUMERO_LOCAL", numero_local)
      cm.Parameters.AddWithValue("@WHERE_REGISTRO", registro)
      cm.ExecuteNonQuery()
    End Using

    ' Items are replaced wholesale: every stored item for the invoice is deleted and the dataset's
    ' rows are inserted again with their own RENGLON values.
    Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_ITEMS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cm.Parameters.AddWithValue("@REGISTRO", registro)
      cm.ExecuteNonQuery()
    End Using

    ' Rewrites the caller's rows in place. With signo -1, a CANTIDAD of 3 becomes -3 and an
    ' IMPORTE_TOTAL of 121 becomes -121. With signo 1 the values are unchanged. Prices,
    ' percentages and CANTIDAD_ANULADO are left as given.
    For Each row As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS
      row.CANTIDAD = row.CANTIDAD * signo
      row.IMPORTE_BONIFICACION = row.IMPORTE_BONIFICACION * signo
      row.IMPORTE_DESCUENTO = row.IMPORTE_DESCUENTO * signo
      row.IMPORTE_GRAVADO = row.IMPORTE_GRAVADO * signo
      row.IMPORTE_EXENTO = row.IMPORTE_EXENTO * signo
      row.IMPORTE_NO_GRAVADO = row.IMPORTE_NO_GRAVADO * signo
      row.IMPORTE_IVA = row.IMPORTE_IVA * signo
      row.IMPORTE_IMPUESTOS_INTERNOS = row.IMPORTE_IMPUESTOS_INTERNOS * signo
      row.IMPORTE_IMPUESTO_ICLYGN = row.IMPORTE_IMPUESTO_ICLYGN * signo
      row.IMPORTE_IMPUESTO_TH = row.IMPORTE_IMPUESTO_TH * signo
      row.IMPORTE_TOTAL = row.IMPORTE_TOTAL * signo
      row.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO = row.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO * signo
      row.CANTIDAD_REMITIDO = row.CANTIDAD_REMITIDO * signo
    Next
    ' Runs after the sign pass, so the inserted items carry the already-signed quantities and
    ' amounts.
    For Each dr As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMS
      oVENTAS_FACTURAS_ITEMS.INSERT(trs, numero_local, registro, dr.RENGLON, dr.CODIGO, dr.DESCRIPCION, dr.TIPO_UNIDAD_MEDIDA, dr.UNIDAD_MEDIDA, dr.CANTIDAD, dr.PRECIO, dr.PRECIO_NETO, dr.PRECIO_TABLA_ITEMS, dr.PORCENTAJE_BONIFICACION, dr.TIPO_PORCENTAJE_IVA, dr.PORCENTAJE_IVA, dr.PORCENTAJE_IMPUESTO_INTERNO, dr.IMPUESTO_INTERNO_FIJO, dr.IMPUESTO_ICLYGN, dr.IMPUESTO_TH, dr.IMPORTE_BONIFICACION, dr.IMPORTE_DESCUENTO, dr.IMPORTE_GRAVADO, dr.IMPORTE_EXENTO, dr.IMPORTE_NO_GRAVADO, dr.IMPORTE_IVA, dr.IMPORTE_IMPUESTOS_INTERNOS, dr.IMPORTE_IMPUESTO_ICLYGN, dr.IMPORTE_IMPUESTO_TH, dr.IMPORTE_TOTAL, dr.IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, dr.CANTIDAD_REMITIDO, dr.CANTIDAD_ANULADO, dr.CODIGO_ACTIVIDAD, dr.PRECIO_COMPRA, dr.FECHA_PRECIO_COMPRA, dr.BULTO, dr.NUMERO_LOTE, dr.TIPO_ITEM_STOCK)
    Next

    ' Reapplied only after the header and items are rewritten, and decided by the new condition of
    ' sale rather than the stored one checked at the start.
    If tipo_condicion_venta = mTiposGeneral.TiposCondicionVentaENUM.CuentaCorriente Then
      APLICAR_IMPUTACION_FACTURA_NC(trs, numero_local, registro)
    End If


    ' Associated vouchers are replaced the same way: a delete by invoice key followed by inserts
    ' from the dataset.
    Using cm As New SqlClient.SqlCommand("DELETE FROM VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS WHERE REGISTRO_CUIT = @REGISTRO_CUIT AND NUMERO_LOCAL = @NUMERO_LOCAL AND REGISTRO = @REGISTRO", trs.Connection, trs)
      cm.Parameters.AddWithValue("@REGISTRO_CUIT", REGISTRO_CUIT)
      cm.Parameters.AddWithValue("@NUMERO_LOCAL", numero_local)
      cm.Parameters.AddWithValue("@REGISTRO", registro)
      cm.ExecuteNonQuery()
    End Using

    ' Columns are read by name with CType, so a DBNull in tipo, numero1, numero2 or FECHA raises
    ' InvalidCastException. CUIT goes through ToString, so a DBNull there becomes an empty string
    ' instead of failing.
    For Each row As DataRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS
      oVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.INSERT(trs, numero_local, registro, CType(row.Item("tipo"), Short), CType(row.Item("numero1"), Integer), CType(row.Item("numero2"), Integer), row.Item("CUIT").ToString, CType(row.Item("FECHA"), Date))
    Next

    ' Stored taxes are cleared before the dataset's tax rows are inserted, so the result holds
    ' only the new set.
    oVENTAS_FACTURAS_IMPUESTOS.DELETE(trs, numero_local, registro)

    ' Tax rows are not passed through signo like the items. They are negated only for a negative
    ' sign, so a base of 1000 with an amount of 30 becomes -1000 and -30 on a credit note.
    If signo < 0 Then 'nota de credito
      For Each dr As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOSRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOS
        dr.BASE_IMPONIBLE = -1 * dr.BASE_IMPONIBLE
        dr.IMPORTE = -1 * dr.IMPORTE
      Next
    End If

    ' Takes the whole dataset and inserts from its tax table, which by now holds the sign-adjusted
    ' values.
    oVENTAS_FACTURAS_IMPUESTOS.INSERT(trs, numero_local, registro, dsVENTAS_FACTURAS)

    ' The errors table is optional; Nothing skips this step. Each row's codigo must convert to
    ' Integer or the cast throws inside the transaction.
    If dtVENTAS_FACTURAS_ERRORES IsNot Nothing Then
      For Each _row As DataRow In dtVENTAS_FACTURAS_ERRORES.Rows
        oVENTAS_FACTURAS_ERRORES.INSERT(trs, numero_local, registro, _row.Item("tipo").ToString, CType(_row.Item("codigo"), Integer), _row.Item("descripcion").ToString)
      Next
    End If

    ' Rebuilds the invoice links deleted at the start, using the new rows from the caller's
    ' dataset. CANTIDAD is passed without applying signo.
    For Each dr As DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURASRow In dsVENTAS_FACTURAS.VENTAS_FACTURAS_FACTURAS
      oVENTAS_FACTURAS_FACTURAS.INSERT(trs, numero_local, registro, dr.RENGLON, dr.NUMERO_LOCAL_FACTURA, dr.REGISTRO_FACTURA, dr.RENGLON_FACTURA, dr.CANTIDAD)
    Next

    ' Rebuilds the stock entry deleted at the start, but only for Factura control. Any other
    ' control type ends the update with no stock entry for this invoice.
    If tipo_control_entrega = mTiposGeneral.TiposControlEntregaFacturaVentaENUM.Factura Then
      INSERT_ASIENTOS_STOCK(trs, numero_local, registro)
    End If


  End Sub

#End Region

End Class
