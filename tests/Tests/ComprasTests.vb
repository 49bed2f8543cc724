Imports TelvoRo
Imports Xunit

''' <summary>
''' Purchase jobs through TelvoRo's own classes on the SQL Server stand-in: a purchase order, a
''' cost entry by concept and by destination, a purchase voucher, a goods receipt against the order
''' and a payment order over purchase invoices.
''' </summary>
Public Class ComprasTests

   ''' <summary>
   ''' One order goes through insert, reads, a linked invoice line, update, annulment and delete,
   ''' each write in its own committed transaction so every assert reads committed rows.
   ''' </summary>
   <Fact>
   Public Sub Una_orden_de_compra_se_graba_con_items_y_destinos_se_modifica_anula_y_borra()
      Tesoreria.Empresa("ELVEDOR_TEST_ORDEN_COMPRA")
      ' The header, item and destination tables must exist before the INSERT; CrearTablasOrdenes
      ' creates them in that order, and it matches the Action(Of SqlTransaction) shape, so it can
      ' be passed directly.
      BaseDatos.EnTransaccion(AddressOf Compras.CrearTablasOrdenes)
      ' The same dataset is kept for the UPDATE further down: one item line of 10 bags of Y1,
      ' split 6 to cost centre 2 and 4 to cost centre 5.
      Dim ds = Compras.OrdenDeDiezBolsas()
      Dim registro As Integer
      ' The lambda writes the captured local registro, and EnTransaccion commits only after it
      ' returns; the pair 1, 40 is what SELECT_REGISTRO and EXISTE find the order by below.
      BaseDatos.EnTransaccion(Sub(trs) registro = oCOMPRAS_ORDENES_COMPRA.INSERT(trs, #2024-03-05#, 1, 40, 7, "PROVEEDOR UNO", "YERBA", #2024-03-31#, ds))

      Assert.Equal(registro, oCOMPRAS_ORDENES_COMPRA.SELECT_REGISTRO(1, 40))
      Assert.Equal("BOLSA 50 KG", oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_DESCRIPCION(registro, 1))
      Assert.Equal(6D, oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.SELECT_CANTIDAD(registro, "Y1", 2))
      ' With only this order inside the queried window, the quantity of Y1 on order is its 10
      ' bags.
      Assert.Equal(10D, oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_CANTIDAD_ORDENES("Y1", #2024-03-01#, #2024-04-30#))

      ' An invoice line that takes two and a half bags of the order's line keeps the half.
      Dim df As New DataSetCOMPRAS_FACTURAS
      VentasTests.Fila(Of DataSetCOMPRAS_FACTURAS.COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMSRow)(df.COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS, "RENGLON", 1S, "REGISTRO_ORDEN_COMPRA", registro, "RENGLON_ORDEN_COMPRA", 1S, "CANTIDAD", 2.5D)
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' The link table is created in the same transaction, just before
                                 ' the insert that needs it.
                                 oCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.CREATE(trs)
                                 oCOMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS.INSERT(trs, 8, df)
                              End Sub)
      Assert.Equal(2.5D, CDec(Tesoreria.Valor("SELECT CANTIDAD FROM COMPRAS_FACTURAS_ORDENES_COMPRA_ITEMS")))

      ' The kept item goes from 10 to 12 bags, while its destination rows still add up to 6 + 4 =
      ' 10 and are sent unchanged.
      ds.COMPRAS_ORDENES_COMPRA_ITEMS(0).CANTIDAD = 12D
      BaseDatos.EnTransaccion(Sub(trs) oCOMPRAS_ORDENES_COMPRA.UPDATE(trs, registro, #2024-03-05#, 1, 40, 7, "PROVEEDOR UNO", "YERBA", #2024-03-31#, ds))
      ' The quantity on order follows the edited item line, from 10 to 12.
      Assert.Equal(12D, oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_CANTIDAD_ORDENES("Y1", #2024-03-01#, #2024-04-30#))

      BaseDatos.EnTransaccion(Sub(trs) oCOMPRAS_ORDENES_COMPRA.UPDATE_ANULAR(trs, registro))
      Assert.True(oCOMPRAS_ORDENES_COMPRA.SELECT_ANULADO(registro))
      ' An annulled order drops out of the quantity on order, from 12 to 0, although
      ' SELECT_ANULADO can still read its header.
      Assert.Equal(0D, oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_CANTIDAD_ORDENES("Y1", #2024-03-01#, #2024-04-30#))

      ' DELETE takes only the registro and must also clear the child rows: EXISTE(1, 40) turns
      ' false and no destination row is left.
      BaseDatos.EnTransaccion(Sub(trs) oCOMPRAS_ORDENES_COMPRA.DELETE(trs, registro))
      Assert.False(oCOMPRAS_ORDENES_COMPRA.EXISTE(1, 40))
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS")))
   End Sub

   ''' <summary>
   ''' A cost concept of 10 bags for 400 is spread over the order's two cost centres and one manual
   ''' centre, then deleted with its destinations.
   ''' </summary>
   <Fact>
   Public Sub Un_asiento_de_costo_por_concepto_se_reparte_en_destinos_de_la_orden_y_manuales()
      Tesoreria.Empresa("ELVEDOR_TEST_COSTOS")
      ' The order tables and both cost tables are created together before any row is written.
      BaseDatos.EnTransaccion(Sub(trs)
                                 Compras.CrearTablasOrdenes(trs)
                                 oASIENTOS_COSTOS_CONCEPTOS.CREATE(trs)
                                 oASIENTOS_COSTOS_DESTINOS.CREATE(trs)
                              End Sub)
      Dim orden As Integer
      BaseDatos.EnTransaccion(Sub(trs) orden = oCOMPRAS_ORDENES_COMPRA.INSERT(trs, #2024-03-05#, 1, 40, 7, "PROVEEDOR UNO", "YERBA", #2024-03-31#, Compras.OrdenDeDiezBolsas()))
      Dim asiento As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Quantity 10 and amount 400 give the unit price of 40 checked
                                 ' below.
                                 asiento = oASIENTOS_COSTOS_CONCEPTOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.AsientoManual, #2024-03-06#, "A", 1, 40, "FACTURA", 7, "PROVEEDOR UNO", 1, mTiposGeneral.TiposConceptoCostoENUM.ItemVenta, "Y1", "BOLSA 50 KG", "BOLSA", 10D, 400D)
                                 ' Copies the order's destinations of Y1 as cost destinations at
                                 ' 40 a bag: centre 2 gets 6 × 40 = 240, as asserted below, and
                                 ' centre 5 gets 4.
                                 oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.GRABAR_ASIENTOS_COSTOS_DESTINOS(trs, orden, asiento, "Y1", 40D)
                                 ' One more bag is sent by hand to cost centre 3, on top of the
                                 ' order's 10.
                                 oASIENTOS_COSTOS_DESTINOS.INSERT(trs, 0, asiento, mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.Manual, #2024-03-06#, 1, 40, "A MANO", 3, 1D, 40D)
                                 ' Runs after both destination writes, so the totals asserted
                                 ' below count the order's 10 and the manual 1.
                                 oASIENTOS_COSTOS_CONCEPTOS.UPDATE_CANTIDAD_DESTINADOS(trs, 0, asiento)
                              End Sub)

      ' 400 / 10 = 40.
      Assert.Equal(40D, oASIENTOS_COSTOS_CONCEPTOS.SELECT_PRECIO(0, asiento))
      ' 10 from the order plus 1 by hand gives 11, split as the next two asserts show.
      Assert.Equal(11D, oASIENTOS_COSTOS_CONCEPTOS.SELECT_CANTIDAD_DESTINADA(0, asiento))
      Assert.Equal(10D, CDec(Tesoreria.Valor("SELECT CANTIDAD_DESTINADOS_ORDENES_COMPRA FROM ASIENTOS_COSTOS_CONCEPTOS")))
      Assert.Equal(1D, CDec(Tesoreria.Valor("SELECT CANTIDAD_DESTINADOS_MANUAL FROM ASIENTOS_COSTOS_CONCEPTOS")))
      ' Centre 2 received 6 bags at 40.
      Assert.Equal(240D, CDec(Tesoreria.Valor("SELECT IMPORTE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CENTRO_COSTO = 2")))

      ' Deleting the concept also removes every destination row written for it, those from the
      ' order and the manual one alike.
      BaseDatos.EnTransaccion(Sub(trs) oASIENTOS_COSTOS_CONCEPTOS.DELETE(trs, 0, asiento))
      Assert.False(oASIENTOS_COSTOS_CONCEPTOS.EXISTE(asiento))
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_COSTOS_DESTINOS")))
   End Sub

   ''' <summary>
   ''' A purchase voucher is numbered as the last number of letter A plus one, then partly used and
   ''' annulled.
   ''' </summary>
   <Fact>
   Public Sub Un_vale_de_compra_se_emite_numerado_se_usa_en_parte_y_se_anula()
      Tesoreria.Empresa("ELVEDOR_TEST_VALES_COMPRA")
      ' The central connection is pointed at the same test database as mDB, so reads through
      ' either one meet the same tables.
      oDBCentral.ParametrosConexionBaseDatosCentral(BaseDatos.SERVIDOR, "", BaseDatos.LOGIN, BaseDatos.PASSWORD, "ELVEDOR_TEST_VALES_COMPRA")
      BaseDatos.EnTransaccion(Sub(trs) oVALES_COMPRA.CREATE(trs))
      Dim registro As Integer
      ' SELECT_ULTIMO_NUMERO runs inside the insert's own transaction; on the empty table it must
      ' give 0, because the voucher is then found as number 1 of letter A.
      BaseDatos.EnTransaccion(Sub(trs) registro = oVALES_COMPRA.INSERT(trs, 3, #2024-03-05#, "A", oVALES_COMPRA.SELECT_ULTIMO_NUMERO(trs, "A") + 1, 500D, 500D, 0D, "", Integer.MinValue, Integer.MinValue, 0))

      Assert.Equal(registro, oVALES_COMPRA.REGISTRO("A", 1))
      Assert.Equal(500D, oVALES_COMPRA.SELECT_IMPORTE(registro))
      ' A freshly issued voucher is its own original: the same registro comes back.
      Assert.Equal(registro, oVALES_COMPRA.SELECT_REGISTRO_ORIGINAL(registro))

      ' 120 of the 500 is recorded as used.
      BaseDatos.EnTransaccion(Sub(trs) oVALES_COMPRA.UPDATE_IMPORTE_USADO(trs, registro, 120D))
      Assert.Equal(120D, oVALES_COMPRA.SELECT_IMPORTE_USADO(registro))

      ' The annulment carries a reason text and is read back as a flag.
      BaseDatos.EnTransaccion(Sub(trs) oVALES_COMPRA.UPDATE_ANULADO(trs, registro, True, "DEVUELTO"))
      Assert.True(oVALES_COMPRA.SELECT_ANULADO(registro))
   End Sub

   ''' <summary>
   ''' A goods receipt of 6 of the order's 10 bags raises stock and lowers what is pending, and
   ''' deleting the receipt undoes both.
   ''' </summary>
   <Fact>
   Public Sub Una_recepcion_contra_la_orden_de_compra_ingresa_el_stock_y_descuenta_lo_pendiente()
      ' This test needs the full routine-built database, with mDB's local number, user and
      ' REGISTRO_CUIT set by Compras.Completa.
      Compras.Completa("ELVEDOR_TEST_RECEPCION")
      Dim orden As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 MaestrosTests.MateriaPrima(trs, "Y1", 40D, #2024-03-01#)
                                 ' Y1 is tied to warehouse 1, the one whose stock is read below.
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "Y1", 1, -1, -1, #2023-01-01#, Nothing)
                                 orden = oCOMPRAS_ORDENES_COMPRA.INSERT(trs, #2024-03-05#, 1, 40, 7, "PROVEEDOR UNO", "YERBA", #2024-03-31#, Compras.OrdenDeDiezBolsas())
                              End Sub)
      Dim ds As New DataSetCOMPRAS_RECEPCION
      Dim it = ds.COMPRAS_RECEPCION_ITEMS.NewCOMPRAS_RECEPCION_ITEMSRow
      it.RENGLON = 1 : it.TIPO_CONCEPTO = mTiposGeneral.TiposConceptoCompraENUM.ItemVenta : it.CODIGO = "Y1" : it.DESCRIPCION = "BOLSA 50 KG"
      it.CODIGO_BARRAS = "" : it.UNIDAD_MEDIDA = "BOLSA" : it.UNIDAD_MEDIDA_COMPRA = "BOLSA" : it.COEFICIENTE_UNIDAD_MEDIDA = 1D
      it.CANTIDAD_ACEPTADO = 6D : it.CANTIDAD_RECHAZADO = 0D : it.CANTIDAD_FACTURADO = 0D : it.BULTO = False : it.LETRA_FACTURA = ""
      it.NUMERO1_FACTURA = Short.MinValue : it.NUMERO2_FACTURA = Integer.MinValue : it.OBSERVACIONES = ""
      ds.COMPRAS_RECEPCION_ITEMS.AddCOMPRAS_RECEPCION_ITEMSRow(it)
      Dim oc = ds.COMPRAS_RECEPCION_ORDENES_COMPRA.NewCOMPRAS_RECEPCION_ORDENES_COMPRARow
      oc.RENGLON = 1 : oc.REGISTRO_ORDEN_COMPRA = orden : oc.RENGLON_ORDEN_COMPRA = 1 : oc.CANTIDAD = 6D
      ds.COMPRAS_RECEPCION_ORDENES_COMPRA.AddCOMPRAS_RECEPCION_ORDENES_COMPRARow(oc)

      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oCOMPRAS_RECEPCION.INSERT(trs, 1, mTiposGeneral.TiposComprobanteRecepcionEnum.Remito, #2024-03-08#, #2024-03-08#, "R", 1, 77, 7, mTiposGeneral.TiposCondicionIvaEmpresasENUM.ResponsableInscripto, mTiposGeneral.TiposDocumentoENUM.CUIT, "20111111112", "PROVEEDOR UNO", "", "", "", "", "", "", Short.MinValue, "", "JUAN", mTiposGeneral.TiposControlFacturacionRemitoENUM.Controlado, ds))
      ' Stock of Y1 in warehouse 1 goes from 0 to the 6 accepted.
      Assert.Equal(6D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("Y1", 1, ""))
      ' Here the quantity on order counts only what is still pending: 10 ordered − 6 received = 4.
      Assert.Equal(4D, oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_CANTIDAD_ORDENES("Y1", #2024-03-01#, #2024-04-30#))

      ' Deleting the receipt puts both back, stock to 0 and the pending quantity to the full 10.
      BaseDatos.EnTransaccion(Sub(trs) oCOMPRAS_RECEPCION.DELETE(trs, registro))
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("Y1", 1, ""))
      Assert.Equal(10D, oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_CANTIDAD_ORDENES("Y1", #2024-03-01#, #2024-04-30#))
   End Sub

   ''' <summary>
   ''' An invoice of 1210 and a credit note of 121 are paid together with 1089 in cash, and deleting
   ''' the payment order clears what it marked as paid.
   ''' </summary>
   <Fact>
   Public Sub Una_orden_de_pago_cancela_facturas_de_compra_con_su_asiento_de_tesoreria_y_se_borra()
      Compras.Completa("ELVEDOR_TEST_ORDEN_PAGO")
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Invoice registro 1 is 1000 taxed and 1210 in total; both
                                 ' vouchers take mDB.REGISTRO_CUIT, which Completa set above.
                                 Compras.Factura(trs, 1, 1, 1000D, 1210D)
                                 Compras.Factura(trs, 2, mTiposGeneral.TiposComprobantesCompraENUM.NotaCredito, 100D, 121D)
                              End Sub)
      Dim ds As New DataSetORDENES_PAGO
      ' Each pair is a voucher registro and the amount paid; the credit note goes in negative, so
      ' the net is 1210 − 121 = 1089.
      For Each f In {New Object() {1, 1210D}, New Object() {2, -121D}}
         Dim r = ds.ORDENES_PAGO_FACTURAS.NewORDENES_PAGO_FACTURASRow
         ' f is an Object array, so each column takes its value through implicit conversion.
         r.REGISTRO_FACTURA = f(0) : r.IMPORTE = f(1) : r.DESCRIPCION = "COMPROBANTE " & f(0)
         ds.ORDENES_PAGO_FACTURAS.AddORDENES_PAGO_FACTURASRow(r)
      Next
      Dim valores As New DataSetASIENTOS_TESORERIA
      Dim efectivo = valores.ASIENTOS_TESORERIA_IMPUTACIONES.NewASIENTOS_TESORERIA_IMPUTACIONESRow
      efectivo.RENGLON = 1 : efectivo.TIPO_MEDIO_PAGO = mTiposGeneral.TiposMedioPagoENUM.Efectivo : efectivo.CODIGO_CUENTA = 1 : efectivo.DESCRIPCION_CUENTA = "CAJA"
      efectivo.DESCRIPCION_MEDIO_PAGO = "EFECTIVO" : efectivo.DETALLE = "" : efectivo.ESTADO_CONCILIACION = 0
      ' The only means of payment is cash on the credit side for 1089, matching the net of the two
      ' voucher rows.
      efectivo.IMPORTE_DEBE = 0D : efectivo.IMPORTE_HABER = 1089D : efectivo.TIPO_MONEDA = mTiposGeneral.TiposMonedaENUM.PESOS : efectivo.TIPO_CAMBIO = 1D
      valores.ASIENTOS_TESORERIA_IMPUTACIONES.AddASIENTOS_TESORERIA_IMPUTACIONESRow(efectivo)

      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oORDENES_PAGO.INSERT(trs, Module2.TiposFormaEmisionOrdenPagoENUM.PagoProveedores, #2024-03-10#, 1, 10, "", 7, "PROVEEDOR UNO", mTiposGeneral.TiposDocumentoENUM.CUIT, "20111111112", "", "", "", "", "", "", Nothing, "PAGO", 1089D, 0D, 0D, 0D, 1089D, 0D, mTiposGeneral.TiposMonedaENUM.PESOS, 1D, 1, Integer.MinValue, Integer.MinValue, ds, valores, Nothing, Nothing, Nothing, "1"))
      ' Each voucher's IMPORTE_PAGADO takes its row's amount as it is, including the credit note's
      ' negative 121.
      Assert.Equal(1210D, CDec(Tesoreria.Valor("SELECT IMPORTE_PAGADO FROM COMPRAS_FACTURAS WHERE REGISTRO = 1")))
      Assert.Equal(-121D, CDec(Tesoreria.Valor("SELECT IMPORTE_PAGADO FROM COMPRAS_FACTURAS WHERE REGISTRO = 2")))
      Dim asiento = oASIENTOS_TESORERIA.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosTesoreriaENUM.OrdenPago, 0, registro)
      ' The treasury entry, found by movement type and the order's registro, totals −1089: the
      ' cash line's HABER with its sign turned.
      Assert.Equal(-1089D, oASIENTOS_TESORERIA.SELECT_IMPORTE_TOTAL(0, asiento))
      ' 1000 equals invoice 1's taxed amount; netting the credit note's 100 would have given 900.
      Assert.Equal(1000D, oORDENES_PAGO.SELECT_IMPORTE_PAGOS_NETO_FACTRUA_ORDEN_PAGO_RETENCION_GANANCIAS(registro, 0))

      ' DELETE is called outside EnTransaccion and takes only the registro.
      oORDENES_PAGO.DELETE(registro)
      ' Invoice 1 is back to nothing paid, and SELECT_REGISTRO returns 0 once the treasury entry
      ' is gone.
      Assert.Equal(0D, CDec(Tesoreria.Valor("SELECT IMPORTE_PAGADO FROM COMPRAS_FACTURAS WHERE REGISTRO = 1")))
      Assert.Equal(0, oASIENTOS_TESORERIA.SELECT_REGISTRO(mTiposGeneral.TiposMovimientosTesoreriaENUM.OrdenPago, 0, registro))
   End Sub

   ''' <summary>
   ''' Receiving 2 bundles of B5, each holding 5 of Y1, puts 2 × 5 = 10 of Y1 into stock.
   ''' </summary>
   <Fact>
   Public Sub Una_recepcion_de_un_bulto_ingresa_el_stock_de_sus_elementos()
      Compras.Completa("ELVEDOR_TEST_RECEPCION_BULTO")
      BaseDatos.EnTransaccion(Sub(trs)
                                 MaestrosTests.MateriaPrima(trs, "Y1", 40D, #2024-03-01#)
                                 MaestrosTests.MateriaPrima(trs, "B5", 200D, #2024-03-01#)
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "Y1", 1, -1, -1, #2023-01-01#, Nothing)
                                 ' B5 is recorded as a bundle of 5 of Y1.
                                 oTABLA_ITEMS_VENTA_BULTOS.INSERT(trs, "B5", "Y1", 5D, 100D)
                              End Sub)
      Dim ds As New DataSetCOMPRAS_RECEPCION
      Dim it = ds.COMPRAS_RECEPCION_ITEMS.NewCOMPRAS_RECEPCION_ITEMSRow
      it.RENGLON = 1 : it.TIPO_CONCEPTO = mTiposGeneral.TiposConceptoCompraENUM.ItemVenta : it.CODIGO = "B5" : it.DESCRIPCION = "BULTO 5 BOLSAS"
      it.CODIGO_BARRAS = "" : it.UNIDAD_MEDIDA = "BULTO" : it.UNIDAD_MEDIDA_COMPRA = "BULTO" : it.COEFICIENTE_UNIDAD_MEDIDA = 1D
      ' BULTO = True on a line of 2 B5, while the assert below reads only Y1's stock.
      it.CANTIDAD_ACEPTADO = 2D : it.CANTIDAD_RECHAZADO = 0D : it.CANTIDAD_FACTURADO = 0D : it.BULTO = True : it.LETRA_FACTURA = ""
      it.NUMERO1_FACTURA = Short.MinValue : it.NUMERO2_FACTURA = Integer.MinValue : it.OBSERVACIONES = ""
      ds.COMPRAS_RECEPCION_ITEMS.AddCOMPRAS_RECEPCION_ITEMSRow(it)

      BaseDatos.EnTransaccion(Sub(trs) oCOMPRAS_RECEPCION.INSERT(trs, 1, mTiposGeneral.TiposComprobanteRecepcionEnum.Remito, #2024-03-08#, #2024-03-08#, "R", 1, 78, 7, mTiposGeneral.TiposCondicionIvaEmpresasENUM.ResponsableInscripto, mTiposGeneral.TiposDocumentoENUM.CUIT, "20111111112", "PROVEEDOR UNO", "", "", "", "", "", "", Short.MinValue, "", "JUAN", mTiposGeneral.TiposControlFacturacionRemitoENUM.Controlado, ds))
      Assert.Equal(10D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("Y1", 1, ""))
   End Sub

End Class

''' <summary>
''' What the purchase tests share: the purchase-order tables and an order.
''' </summary>
Public Module Compras

   ''' <summary>
   ''' Creates the header, items and item destinations, in that order.
   ''' </summary>
   Public Sub CrearTablasOrdenes(trs As SqlClient.SqlTransaction)
      oCOMPRAS_ORDENES_COMPRA.CREATE(trs)
      oCOMPRAS_ORDENES_COMPRA_ITEMS.CREATE(trs)
      oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CREATE(trs)
   End Sub

   ''' <summary>
   ''' Ten bags of item Y1, six of them for cost centre 2 and four for cost centre 5.
   ''' </summary>
   Public Function OrdenDeDiezBolsas() As DataSetCOMPRAS_ORDENES_COMPRA
      ' Each call builds a fresh dataset, so a test that edits the one it gets cannot change what
      ' another insert writes.
      Dim ds As New DataSetCOMPRAS_ORDENES_COMPRA
      Dim it = ds.COMPRAS_ORDENES_COMPRA_ITEMS.NewCOMPRAS_ORDENES_COMPRA_ITEMSRow
      it.RENGLON = 1 : it.TIPO_CONCEPTO = mTiposGeneral.TiposConceptoCompraENUM.ItemVenta : it.CODIGO = "Y1"
      it.DESCRIPCION = "BOLSA 50 KG" : it.DETALLE = "" : it.UNIDAD_MEDIDA = "BOLSA" : it.CANTIDAD = 10D
      it.CANTIDAD_REMITIDO = 0D : it.TIPO_RENGLON = 1
      ds.COMPRAS_ORDENES_COMPRA_ITEMS.AddCOMPRAS_ORDENES_COMPRA_ITEMSRow(it)
      ' Each pair is a cost centre and its bags; 6 + 4 equals the item's 10.
      For Each destino In {New Object() {2, 6D}, New Object() {5, 4D}}
         Dim d = ds.COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.NewCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow
         d.CODIGO = "Y1" : d.REGISTRO_CENTRO_COSTO = destino(0) : d.CANTIDAD = destino(1)
         d.RENGLON = CShort(ds.COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.Count + 1) : d.RENGLON_ITEM = 1
         ds.COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.AddCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow(d)
      Next
      Return ds
   End Function

   ''' <summary>
   ''' A database built by the routine, with the company of Tesoreria.Empresa.
   ''' </summary>
   Public Sub Completa(nombre As String)
      ' The database is rebuilt first; only then are the shared mDB values that later writes read
      ' set.
      BaseDatos.Completa(nombre)
      mDB.P_NUMERO_LOCAL = 0
      mDB.USUARIO = "PRUEBA"
      ' REGISTRO_CUIT is read in a committed transaction on the new database; Factura writes it
      ' into each voucher, so Completa must run first.
      BaseDatos.EnTransaccion(Sub(trs) mDB.REGISTRO_CUIT = Tesoreria.Cuit(trs))
   End Sub

   ''' <summary>
   ''' A purchase voucher of supplier 7, unpaid; COMPRAS_FACTURAS has no class of its own to write it.
   ''' </summary>
   Public Sub Factura(trs As SqlClient.SqlTransaction, registro As Integer, tipo_comprobante As Short, importe_gravado As Decimal, importe_total As Decimal)
      ' Letter A, first number 1 and a second number equal to registro keep each voucher's number
      ' distinct; supplier 7, nothing paid and not annulled are fixed.
      Using cmd As New SqlClient.SqlCommand("INSERT INTO COMPRAS_FACTURAS (REGISTRO_CUIT, REGISTRO, TIPO_COMPROBANTE, LETRA, NUMERO1, NUMERO2, NUMERO_PROVEEDOR, FECHA, IMPORTE_GRAVADO, IMPORTE_EXENTO, IMPORTE_NO_GRAVADO, IMPORTE_TOTAL, IMPORTE_PAGADO, ANULADO) VALUES (@REGISTRO_CUIT, @REGISTRO, @TIPO_COMPROBANTE, 'A', 1, @REGISTRO, 7, @FECHA, @IMPORTE_GRAVADO, 0, 0, @IMPORTE_TOTAL, 0, 0)", trs.Connection, trs)
         cmd.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         cmd.Parameters.AddWithValue("@REGISTRO", registro)
         cmd.Parameters.AddWithValue("@TIPO_COMPROBANTE", tipo_comprobante)
         cmd.Parameters.AddWithValue("@FECHA", #2024-03-01#)
         cmd.Parameters.AddWithValue("@IMPORTE_GRAVADO", importe_gravado)
         cmd.Parameters.AddWithValue("@IMPORTE_TOTAL", importe_total)
         cmd.ExecuteNonQuery()
      End Using
   End Sub

End Module
