' Holds SQL text for reading sales invoices from the VENTAS_FACTURAS table, plus a shared log
' buffer. Two base SELECTs over rows with BORRADO = 0 differ in currency: SQL_MONEDA_EMISION
' returns the stored amounts, while SQL_MONEDA_LOCAL lists the columns and multiplies each amount
' by COTIZACION_MONEDA. The other strings are correlated scalar subqueries that read
' VENTAS_FACTURAS.REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO and NUMERO1 from an outer query. They only
' run when embedded in a query that exposes that table under the name VENTAS_FACTURAS. Each
' returns one formatted number or a date for the current invoice row: a linked receipt, the first
' and last delivery note, the first and last order, the first associated voucher, and the Z
' closing whose register range holds the invoice.
Partial Public Class oVENTAS_FACTURAS

   ''' <summary>
   ''' One StringBuilder is shared by every instance and caller of this class; its instance members
   ''' are not thread-safe, so appends from several threads need outside locking.
   ''' </summary>
   Public Shared LogStringBuilder As New System.Text.StringBuilder

   ''' <summary>
   ''' Returns the receipt tied to the invoice as 'X ' plus point of sale and number, e.g. NUMERO1 3
   ''' and NUMERO2 1234 give 'X 00003-00001234'. STR turns the number into right-aligned text, LTRIM
   ''' drops the spaces, and RIGHT of the zero-prefixed text keeps the last 5 or 8 characters, so a
   ''' NUMERO1 of 123456 shows as '23456'. The invoice is matched through RECIBOS_FACTURAS on CUIT,
   ''' NUMERO_LOCAL_FACTURA and REGISTRO_FACTURA. With no ORDER BY, the engine decides which receipt
   ''' comes back when several cover one invoice, and NULL comes back when none does.
   ''' </summary>
   Private Shared SQL_NUMERO_RECIBO As String = "SELECT TOP 1 " & _
          "'X ' + RIGHT('00000' + LTRIM(STR(RECIBOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(RECIBOS.NUMERO2)), 8) " & _
          "FROM RECIBOS_FACTURAS AS RFA INNER JOIN RECIBOS ON RECIBOS.REGISTRO_CUIT = RFA.REGISTRO_CUIT AND RECIBOS.REGISTRO = RFA.REGISTRO " & _
          "WHERE RFA.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND RFA.NUMERO_LOCAL_FACTURA = VENTAS_FACTURAS.NUMERO_LOCAL AND RFA.REGISTRO_FACTURA = VENTAS_FACTURAS.REGISTRO"

   ''' <summary>
   ''' Date of a receipt linked to the invoice, using the same join and filter as SQL_NUMERO_RECIBO.
   ''' Both are separate TOP 1 subqueries with no ordering, so when an invoice has several receipts
   ''' nothing ties this date to the number that query returns.
   ''' </summary>
   Private Shared SQL_FECHA_RECIBO As String = "SELECT TOP 1 " & _
         "FECHA " & _
         "FROM RECIBOS_FACTURAS AS RFA INNER JOIN RECIBOS ON RECIBOS.REGISTRO_CUIT = RFA.REGISTRO_CUIT AND RECIBOS.REGISTRO = RFA.REGISTRO " & _
         "WHERE RFA.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND RFA.NUMERO_LOCAL_FACTURA = VENTAS_FACTURAS.NUMERO_LOCAL AND RFA.REGISTRO_FACTURA = VENTAS_FACTURAS.REGISTRO"

   ''' <summary>
   ''' Lowest delivery note linked through VENTAS_FACTURAS_REMITOS, formatted as letter, space, then
   ''' the 5-digit and 8-digit parts. Sorting the zero-padded text makes string order match number
   ''' order within one letter: 'R 00001-00000009' sorts before 'R 00001-00000010', whereas unpadded
   ''' '9' would sort after '10'. The letter leads the text, so across letters it decides the order
   ''' before the numbers do. Gives NULL for an invoice with no linked delivery notes.
   ''' </summary>
   Private Shared SQL_NUMERO_REMITOS1 As String = "SELECT TOP 1 " & _
      "VENTAS_REMITOS.LETRA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_REMITOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_REMITOS.NUMERO2)), 8) " & _
      "FROM VENTAS_FACTURAS_REMITOS " & _
      "INNER JOIN VENTAS_REMITOS ON " & _
      "VENTAS_REMITOS.REGISTRO_CUIT = VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT AND " & _
      "VENTAS_REMITOS.NUMERO_LOCAL = VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITO AND " & _
      "VENTAS_REMITOS.REGISTRO = VENTAS_FACTURAS_REMITOS.REGISTRO_REMITO " & _
      "WHERE " & _
      "VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND " & _
      "VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL = VENTAS_FACTURAS.NUMERO_LOCAL AND " & _
      "VENTAS_FACTURAS_REMITOS.REGISTRO = VENTAS_FACTURAS.REGISTRO " & _
      "ORDER BY " & _
      "VENTAS_REMITOS.LETRA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_REMITOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_REMITOS.NUMERO2)), 8)"

   ''' <summary>
   ''' Same subquery as SQL_NUMERO_REMITOS1 but sorted DESC, so it returns the highest delivery
   ''' note. Together the two give the first and last of the range, and with a single linked note
   ''' both return the same text.
   ''' </summary>
   Private Shared SQL_NUMERO_REMITOS2 As String = "SELECT TOP 1 " & _
     "VENTAS_REMITOS.LETRA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_REMITOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_REMITOS.NUMERO2)), 8) " & _
     "FROM VENTAS_FACTURAS_REMITOS " & _
     "INNER JOIN VENTAS_REMITOS ON " & _
     "VENTAS_REMITOS.REGISTRO_CUIT = VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT AND " & _
     "VENTAS_REMITOS.NUMERO_LOCAL = VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL_REMITO AND " & _
     "VENTAS_REMITOS.REGISTRO = VENTAS_FACTURAS_REMITOS.REGISTRO_REMITO " & _
     "WHERE " & _
     "VENTAS_FACTURAS_REMITOS.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND " & _
     "VENTAS_FACTURAS_REMITOS.NUMERO_LOCAL = VENTAS_FACTURAS.NUMERO_LOCAL AND " & _
     "VENTAS_FACTURAS_REMITOS.REGISTRO = VENTAS_FACTURAS.REGISTRO " & _
     "ORDER BY " & _
     "VENTAS_REMITOS.LETRA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_REMITOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_REMITOS.NUMERO2)), 8) DESC "

   ''' <summary>
   ''' Lowest order linked through VENTAS_FACTURAS_PEDIDOS, formatted like the others but without a
   ''' letter, e.g. '00002-00000015'. The join to VENTAS_PEDIDOS matches only CUIT and
   ''' REGISTRO_PEDIDO, with no NUMERO_LOCAL condition such as the delivery note join has.
   ''' </summary>
   Private Shared SQL_NUMERO_PEDIDOS1 As String = "SELECT TOP 1 " & _
      "RIGHT('00000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO2)), 8) " & _
      "FROM VENTAS_FACTURAS_PEDIDOS " & _
      "INNER JOIN VENTAS_PEDIDOS ON " & _
      "VENTAS_PEDIDOS.REGISTRO_CUIT = VENTAS_FACTURAS_PEDIDOS.REGISTRO_CUIT AND " & _
      "VENTAS_PEDIDOS.REGISTRO = VENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDO " & _
      "WHERE " & _
      "VENTAS_FACTURAS_PEDIDOS.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND " & _
      "VENTAS_FACTURAS_PEDIDOS.NUMERO_LOCAL = VENTAS_FACTURAS.NUMERO_LOCAL AND " & _
      "VENTAS_FACTURAS_PEDIDOS.REGISTRO = VENTAS_FACTURAS.REGISTRO " & _
      "ORDER BY " & _
      "RIGHT('00000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO2)), 8) "

   ''' <summary>
   ''' Descending twin of SQL_NUMERO_PEDIDOS1 that returns the highest linked order; paired with it,
   ''' it bounds the range of orders tied to the invoice.
   ''' </summary>
   Private Shared SQL_NUMERO_PEDIDOS2 As String = "SELECT TOP 1 " & _
     "RIGHT('00000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO2)), 8) " & _
     "FROM VENTAS_FACTURAS_PEDIDOS " & _
     "INNER JOIN VENTAS_PEDIDOS ON " & _
     "VENTAS_PEDIDOS.REGISTRO_CUIT = VENTAS_FACTURAS_PEDIDOS.REGISTRO_CUIT AND " & _
     "VENTAS_PEDIDOS.REGISTRO = VENTAS_FACTURAS_PEDIDOS.REGISTRO_PEDIDO " & _
     "WHERE " & _
     "VENTAS_FACTURAS_PEDIDOS.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND " & _
     "VENTAS_FACTURAS_PEDIDOS.NUMERO_LOCAL = VENTAS_FACTURAS.NUMERO_LOCAL AND " & _
     "VENTAS_FACTURAS_PEDIDOS.REGISTRO = VENTAS_FACTURAS.REGISTRO " & _
     "ORDER BY " & _
     "RIGHT('00000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_PEDIDOS.NUMERO2)), 8) DESC "

   ''' <summary>
   ''' First associated voucher, built from the short description of its type plus the padded
   ''' numbers. The inner join drops associated rows whose TIPO has no TIPOS_COMPROBANTE entry.
   ''' Under SQL Server's default concatenation setting, a NULL short description makes the whole
   ''' text NULL. The line breaks and leading spaces are plain whitespace to SQL and do not change
   ''' the result.
   ''' </summary>
   Private Shared SQL_COMPROBANTES_ASOCIADOS As String = vbCrLf & _
      "      SELECT TOP 1  " & vbCrLf & _
      "      TIPOS_COMPROBANTE.DESCRIPCION_CORTA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO2)), 8)  " & vbCrLf & _
      "      FROM VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS  " & vbCrLf & _
      "      INNER JOIN  " & vbCrLf & _
      "      TIPOS_COMPROBANTE ON  " & vbCrLf & _
      "      TIPOS_COMPROBANTE.TIPO = VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.TIPO  " & vbCrLf & _
      "      WHERE  " & vbCrLf & _
      "      VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND  " & vbCrLf & _
      "      VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO_LOCAL = VENTAS_FACTURAS.NUMERO_LOCAL AND  " & vbCrLf & _
      "      VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.REGISTRO = VENTAS_FACTURAS.REGISTRO  " & vbCrLf & _
      "      ORDER BY " & vbCrLf & _
      "      TIPOS_COMPROBANTE.DESCRIPCION_CORTA + ' ' + RIGHT('00000' + LTRIM(STR(VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO1)), 5) + '-' + RIGHT('00000000' + LTRIM(STR(VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.NUMERO2)), 8)" & vbCrLf & _
      "      "
   '---------------------------------------------------------------------------------------
   ' Procedure : SQL_NUMERO_CIERRE_Z
   ' Date      : 03/08/2017
   ' Purpose   : De que Cierre Z del día de facutacion es este Tkte Factura
   '---------------------------------------------------------------------------------------
   '
   Private Shared SQL_NUMERO_CIERRE_Z As String = "SELECT TOP 1 " & vbCrLf & _
      "       NUMERO2 " & vbCrLf & _
      "       FROM PUNTOS_VENTAS_CIERRES_Z " & vbCrLf & _
      "       WHERE " & vbCrLf & _
      "       PUNTOS_VENTAS_CIERRES_Z.REGISTRO_CUIT = VENTAS_FACTURAS.REGISTRO_CUIT AND " & vbCrLf & _
      "       PUNTOS_VENTAS_CIERRES_Z.NUMERO_LOCAL = VENTAS_FACTURAS.NUMERO_LOCAL AND " & vbCrLf & _
      "       PUNTOS_VENTAS_CIERRES_Z.NUMERO1 = VENTAS_FACTURAS.NUMERO1 AND " & vbCrLf & _
      "       PUNTOS_VENTAS_CIERRES_Z.ANTERIOR_ULTIMO_REGISTRO < VENTAS_FACTURAS.REGISTRO AND " & vbCrLf & _
      "       PUNTOS_VENTAS_CIERRES_Z.ULTIMO_REGISTRO >= VENTAS_FACTURAS.REGISTRO AND " & vbCrLf & _
      "       PUNTOS_VENTAS_CIERRES_Z.TIPO_COMPROBANTE <> 1001"

   ' Los USOS de estos campos de...
   ' FE_CODIGO_CFNC08 y 09 
   ' Toman según el país soberano, el tipo de CFE (e-Ticket) podemos necesitar algún o algunos de estos campos, y con que sub tipo de información.
   ' Por ejemplo la caratula de URUGUAY no tiene CAE pero tiene firma electrónica, con lo cual la información es completamente diferente 
   '
   ' Los campos son CHAR(4) para ordenar por terminal e-tickets por ejemplo que se usa en Uruguay  o subtipos de CFE no lo sabemos aún

   Private Shared SQL_MONEDA_LOCAL As String = "SELECT        " & vbCrLf & _
                                      "      REGISTRO_CUIT, " & vbCrLf & _
                                      "      REGISTRO, " & vbCrLf & _
                                      "      REGISTRO_PRIMER_EJEMPLAR, " & vbCrLf & _
                                      "      TIPO_FORMA_EMISION, " & vbCrLf & _
                                      "      TIPO_REGIMEN_FACTURACION, " & vbCrLf & _
                                      "      CONDICION_IVA_EMPRESA, " & vbCrLf & _
                                      "      FECHA, " & vbCrLf & _
                                      "      TIPO_COMPROBANTE, " & vbCrLf & _
                                      "      LETRA, " & vbCrLf & _
                                      "      NUMERO1, " & vbCrLf & _
                                      "      NUMERO2, " & vbCrLf & _
                                      "      NUMERO2_HASTA, " & vbCrLf & _
                                      "      REGISTRO_FACTURA, " & vbCrLf & _
                                      "      REGISTRO_PRESUPUESTO, " & vbCrLf & _
                                      "      NUMERO_CLIENTE, " & vbCrLf & _
                                      "      NOMBRE, " & vbCrLf & _
                                      "      TIPO_DOCUMENTO, " & vbCrLf & _
                                      "      NUMERO_DOCUMENTO, " & vbCrLf & _
                                      "      CONDICION_IVA, " & vbCrLf & _
                                      "      CALLE, " & vbCrLf & _
                                      "      NUMERO_CASA, " & vbCrLf & _
                                      "      PISO, " & vbCrLf & _
                                      "      DPTO, " & vbCrLf & _
                                      "      LOCALIDAD, " & vbCrLf & _
                                      "      CP, " & vbCrLf & _
                                      "      CODIGO_PROVINCIA, " & vbCrLf & _
                                      "      MAIL, " & vbCrLf & _
                                      "      CONDICION_VENTA, " & vbCrLf & _
                                      "      TIPO_CONCEPTO_FE, " & vbCrLf & _
                                      "      FECHA_DESDE, " & vbCrLf & _
                                      "      FECHA_HASTA, " & vbCrLf & _
                                      "      FECHA_VENCE, " & vbCrLf & _
                                      "      PORCENTAJE_DESCUENTO, " & vbCrLf & _
                                      "      REDONDEO_CONTABLE, " & vbCrLf & _
                                      "      REDONDEO_FISCAL, " & vbCrLf & _
                                      "      CODIGO_PERCEPCION_IVA,     " & vbCrLf & _
                                      "      CODIGO_PERCEPCION_IIBB, " & vbCrLf & _
                                      "      CODIGO_PERCEPCION_MUNICIPAL, " & vbCrLf & _
                                      "      DESCRIPCION, " & vbCrLf & _
                                      "      NUMERO_VENDEDOR, " & vbCrLf & _
                                      "      TIPO_CONTROL_ENTREGA, " & vbCrLf & _
                                      "      NUMERO_CAEI, " & vbCrLf & _
                                      "      FECHA_VENCE_CAEI, " & vbCrLf & _
                                      "      FE_FECHA_MAIL, " & vbCrLf & _
                                      "      FE_CODIGO_CFNC08, " & vbCrLf & _
                                      "      FE_CODIGO_CFNC09, " & vbCrLf & _
                                      "      FE_CODIGO_CFNC10, " & vbCrLf & _
                                      "      HOJA, " & vbCrLf & _
                                      "      HOJAS, " & vbCrLf & _
                                      "      NUMERO_CAJA, " & vbCrLf & _
                                      "      NUMERO_CIERRE_CAJA, " & vbCrLf & _
                                      "      TIPO_COBRANZA_FACTURA_CREDITO," & vbCrLf & _
                                      "      ANULADO, " & vbCrLf & _
                                      "      FECHA_ANULADO, " & vbCrLf & _
                                      "      F_ALTA, " & vbCrLf & _
                                      "      F_MODI, " & vbCrLf & _
                                      "      USUARIO, " & vbCrLf & _
                                      "      NUMERO_LOCAL_FACTURA, " & vbCrLf & _
                                      "      NUMERO_LOCAL, " & vbCrLf & _
                                      "      FLAG_ARCHIVAR, " & vbCrLf & _
                                      "      NUMERO_ALMACEN, NUMERO_TRANSMISION, INCOBRABLE, NUMERO_UNIDAD_NEGOCIO, IMPORTE_CONTADO, TIPO_INTERNO, NUMERO_ESTABLECIMIENTO, IMPORTE_OTROS_CREDITOS, " & vbCrLf & _
                                      "      TIPO_ESTADO_FACTURA_CREDITO, CODIGO_ESTADO, VENDEDOR_NUMERO_PROVEEDOR, VENDEDOR_IMPORTE_TOTAL, VENDEDOR_IMPORTE_FACTURADO, TIPO_MONEDA, COTIZACION_MONEDA, " & vbCrLf & _
                                      "      IMPORTE_DESCUENTO * COTIZACION_MONEDA AS IMPORTE_DESCUENTO, IMPORTE_TOTAL * COTIZACION_MONEDA AS IMPORTE_TOTAL, IMPORTE_GRAVADO * COTIZACION_MONEDA AS IMPORTE_GRAVADO, " & vbCrLf & _
                                      "      IMPORTE_NO_GRAVADO * COTIZACION_MONEDA AS IMPORTE_NO_GRAVADO, IMPORTE_EXENTO * COTIZACION_MONEDA AS IMPORTE_EXENTO, IMPORTE_IVA * COTIZACION_MONEDA AS IMPORTE_IVA, " & vbCrLf & _
                                      "      IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO * COTIZACION_MONEDA AS IMPORTE_PERCEPCION_IVA_NO_CATEGORIZADO, IMPORTE_PERCEPCION_IVA * COTIZACION_MONEDA AS IMPORTE_PERCEPCION_IVA, " & vbCrLf & _
                                      "      IMPORTE_PERCEPCION_IIBB * COTIZACION_MONEDA AS IMPORTE_PERCEPCION_IIBB, IMPORTE_PERCEPCION_MUNICIPAL * COTIZACION_MONEDA AS IMPORTE_PERCEPCION_MUNICIPAL, " & vbCrLf & _
                                      "      IMPORTE_IMPUESTOS_INTERNOS * COTIZACION_MONEDA AS IMPORTE_IMPUESTOS_INTERNOS, IMPORTE_PAGADO * COTIZACION_MONEDA AS IMPORTE_PAGADO, " & vbCrLf & _
                                      "      IMPORTE_IMPUESTO_ICLYGN * COTIZACION_MONEDA AS IMPORTE_IMPUESTO_ICLYGN, IMPORTE_IMPUESTO_TH * COTIZACION_MONEDA AS IMPORTE_IMPUESTO_TH, " & vbCrLf & _
                                      "      IMPORTE_TASA_FORESTAL * COTIZACION_MONEDA AS IMPORTE_TASA_FORESTAL, " & vbCrLf & _
                                      "      IMPORTE_OTROS_TRIBUTOS * COTIZACION_MONEDA AS IMPORTE_OTROS_TRIBUTOS " & vbCrLf & _
                                      "      FROM VENTAS_FACTURAS " & vbCrLf & _
                                      "      WHERE " & vbCrLf & _
                                      "      BORRADO = 0"

   ''' <summary>
   ''' Base query that returns every column as stored, so amounts stay in the invoice's own
   ''' currency. SQL_MONEDA_LOCAL instead multiplies them by COTIZACION_MONEDA, turning an
   ''' IMPORTE_TOTAL of 100 at a rate of 350 into 35000. The alias repeats the table name, which
   ''' keeps VENTAS_FACTURAS valid as the outer name the correlated subqueries above refer to.
   ''' BORRADO = 0 leaves out flagged rows. The text ends on that condition, so any further filter
   ''' has to be appended starting with AND.
   ''' </summary>
   Private Shared SQL_MONEDA_EMISION As String = "SELECT * FROM VENTAS_FACTURAS AS VENTAS_FACTURAS WHERE BORRADO = 0"

End Class
