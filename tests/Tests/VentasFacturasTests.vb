Imports System.Data.SqlClient
Imports TelvoRo
Imports TelvoRo.mTiposGeneral
Imports Xunit

''' <summary>
''' Sales invoices through oVENTAS_FACTURAS and the classes it drives: items, taxes, the stock and
''' treasury entries, the invoice queue, delivery notes and receipts.
''' </summary>
Public Class VentasFacturasTests

   ''' <summary>
   ''' The company (Tesoreria.Empresa) with the tables of an invoice, its treasury and stock
   ''' entries and the voucher catalogue, and item YV1 kept in stock in warehouse 1. The central
   ''' database of the delivery notes is this same one.
   ''' </summary>
   Friend Shared Sub Base(nombre As String, ParamArray tablas() As Action(Of SqlTransaction))
      ' Tesoreria.Empresa comes first because every step below runs on the database it sets up; a
      ' new name per test gives each test its own tables and numbering.
      Tesoreria.Empresa(nombre)
      ' The central connection gets the same server, login, password and database name, so the
      ' calls that use the central database in Central, in the voids and in the delivery-note
      ' queries reach the tables created here. The queued-invoice test depends on this: it
      ' switches the program's database and keeps this one as the central.
      oDBCentral.ParametrosConexionBaseDatosCentral(BaseDatos.SERVIDOR, "", BaseDatos.LOGIN, BaseDatos.PASSWORD, nombre)
      ' Table creation, the YV1 master and its warehouse row all run inside one EnTransaccion. The
      ' order matters: tables are created before the rows that need them, and the extra creators
      ' run last, in the order the caller passed them.
      BaseDatos.EnTransaccion(Sub(trs)
                                 Tesoreria.CrearTablasAsientos(trs)
                                 oASIENTOS_STOCK.CREATE(trs)
                                 oASIENTOS_STOCK_ITEMS.CREATE(trs)
                                 oTIPOS_COMPROBANTE.CREATE(trs)
                                 oVENTAS_FACTURAS.CREATE(trs)
                                 oVENTAS_FACTURAS_ITEMS.CREATE(trs)
                                 oVENTAS_FACTURAS_IMPUESTOS.CREATE(trs)
                                 oVENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.CREATE(trs)
                                 oVENTAS_FACTURAS_ERRORES.CREATE(trs)
                                 oVENTAS_FACTURAS_FACTURAS.CREATE(trs)
                                 oVENTAS_FACTURAS_PEDIDOS.CREATE(trs)
                                 oVENTAS_FACTURAS_REMITOS.CREATE(trs)
                                 oVENTAS_REMITOS_FACTURAS.CREATE(trs)
                                 oTABLA_ITEMS_VENTA.CREATE(trs)
                                 oTABLA_ITEMS_VENTA_ALMACENES.CREATE(trs)
                                 ' YV1 is set up here only after TABLA_ITEMS_VENTA and its
                                 ' warehouse table exist, and before the warehouse row at the next
                                 ' line that refers to it.
                                 MaestrosTests.MateriaPrima(trs, "YV1", 85D, #1/1/2023#)
                                 ' Warehouse 1 for YV1 is where every invoice and delivery note
                                 ' here takes its stock from. Every stock assertion in this class
                                 ' reads SELECT_STOCK_ACTUAL for YV1 in warehouse 1, and it starts
                                 ' at 0.
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 1, -1, -1, #1/1/2023#, Nothing)
                                 ' Each extra creator is an AddressOf some table's CREATE, which
                                 ' fits Action(Of SqlTransaction), so a test adds only the tables
                                 ' its flow touches.
                                 For Each crear In tablas
                                    crear(trs)
                                 Next
                              End Sub)
   End Sub

   ''' <summary>
   ''' An invoice's lines as the sales form fills them: n kilos of YV1 at 100 plus 21 % IVA, and
   ''' the IVA line.
   ''' </summary>
   Friend Shared Function Factura(cantidad As Decimal) As DataSetVENTAS_FACTURAS
      ' A fresh typed dataset per call: the invoice's other tables (delivery-note links and so on)
      ' start empty unless a test adds rows, as the delivery-note test does.
      Dim ds As New DataSetVENTAS_FACTURAS
      ' The item amounts are derived from the quantity at price 100: for 10 kg, taxed 1000, IVA
      ' 210, total 1210; for 12 kg, 1200, 252 and 1452, the figures the update test passes as the
      ' header totals.
      VentasTests.Fila(Of DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_ITEMSRow)(ds.VENTAS_FACTURAS_ITEMS, "RENGLON", 1, "CODIGO", "YV1", "DESCRIPCION", "YERBA VERDE", "UNIDAD_MEDIDA", "KG",
                                                                         "CANTIDAD", cantidad, "PRECIO", 100D, "IMPORTE_GRAVADO", 100D * cantidad, "IMPORTE_IVA", 21D * cantidad, "IMPORTE_TOTAL", 121D * cantidad)
      ' The tax line must agree with the item line: its base equals the item's taxed amount and
      ' its amount equals the item's IVA. For 5 kg that is base 500 and amount 105, the figures of
      ' EnCola's header.
      VentasTests.Fila(Of DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_IMPUESTOSRow)(ds.VENTAS_FACTURAS_IMPUESTOS, "RENGLON", 1, "CODIGO", 5, "DESCRIPCION", "IVA 21", "PORCENTAJE_IVA", 21.0F,
                                                                             "BASE_IMPONIBLE", 100D * cantidad, "IMPORTE", 21D * cantidad)
      Return ds
   End Function

   ''' <summary>
   ''' The cash the client pays, as one imputation line of a treasury entry.
   ''' </summary>
   Friend Shared Function Contado(importe As Decimal) As DataSetASIENTOS_TESORERIA
      ' An empty DataSetASIENTOS_TESORERIA, with no imputation rows, is what the current-account
      ' calls pass instead. This helper is for the cash cases only.
      Dim ds As New DataSetASIENTOS_TESORERIA
      ' The typed NewRow only builds the row; it becomes part of the table at the Add below, after
      ' every column has been set.
      Dim r = ds.ASIENTOS_TESORERIA_IMPUTACIONES.NewASIENTOS_TESORERIA_IMPUTACIONESRow
      r.RENGLON = 1 : r.TIPO_MEDIO_PAGO = TiposMedioPagoENUM.Efectivo : r.CODIGO_CUENTA = 1 : r.DESCRIPCION_CUENTA = "CAJA" : r.DESCRIPCION_MEDIO_PAGO = "" : r.DETALLE = ""
      ' The whole amount goes on the debit side in pesos at rate 1. For example, Contado(1210)
      ' gives a treasury entry whose total the first test asserts as 1210.
      r.ESTADO_CONCILIACION = TiposEstadoConciliacionEnum.FaltaConciliar : r.IMPORTE_DEBE = importe : r.IMPORTE_HABER = 0D : r.TIPO_MONEDA = TiposMonedaENUM.PESOS : r.TIPO_CAMBIO = 1D
      ' Exactly one imputation line is added, so the entry's total equals importe.
      ds.ASIENTOS_TESORERIA_IMPUTACIONES.AddASIENTOS_TESORERIA_IMPUTACIONESRow(r)
      Return ds
   End Function

   ''' <summary>Invoice B 2-31 of 1000 plus 21 % VAT, paid in cash, with 10 YV1 out of warehouse 1; its registro.</summary>
   Private Shared Function FacturaContado(trs As SqlTransaction) As Integer
      ' The header's taxed 1000, IVA 210 and total 1210 match Factura(10), and the paid 1210
      ' matches Contado(1210). With these, the invoice, its items, its stock entry and its
      ' treasury entry all describe the same sale, and the later assertions can compare them
      ' directly.
      Return oVENTAS_FACTURAS.INSERT(trs, TiposRegimenFacturacionENUM.FORMULARIO_PREIMPRESO, TiposFormaEmisionFacturaENUM.Manual, #6/3/2024#, TiposComprobanteENUM.FacturaB, "B", 2, 31, 31,
                                     Integer.MinValue, TiposCondicionIVAClientesENUM.ConsumidorFinal, 99, "", "CONSUMIDOR FINAL", "", "", "", "", "", "", Short.MinValue, "", TiposCondicionVentaENUM.Contado, TiposConceptoFacturaVentaENUM.Producto,
                                     Nothing, Nothing, Nothing, 0D, 0D, 1000D, 0D, 0D, 210D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 1210D, 1210D, 0D, 0D, "", Integer.MinValue,
                                     TiposControlEntregaFacturaVentaENUM.Factura, 1, "", Nothing, 1210D, 0D, Short.MinValue, Integer.MinValue, 0, Nothing, Nothing, 1, 1, Integer.MinValue, 0, Short.MinValue,
                                     TiposMonedaENUM.PESOS, 1D, TiposCobranzaFacturaCreditoENUM.Nulo, False, Factura(10D), Nothing, Contado(1210D), Nothing, Nothing, "1.0")
   End Function

   ''' <summary>Invoice A 2-n of client 25 on current account, 1000 plus 21 % VAT with 10 YV1, with that part paid in cash; its registro.</summary>
   Private Shared Function FacturaCuentaCorriente(trs As SqlTransaction, numero As Integer, pagado As Decimal) As Integer
      ' pagado fills both paid slots of the header. When it is 0, an empty treasury dataset is
      ' passed instead of a zero cash line. For example, pagado 210 leaves 1000 of the 1210 owed
      ' on the current account, as the uncollectible-balance test asserts.
      Return oVENTAS_FACTURAS.INSERT(trs, TiposRegimenFacturacionENUM.FORMULARIO_PREIMPRESO, TiposFormaEmisionFacturaENUM.Manual, #6/3/2024#, TiposComprobanteENUM.FacturaA, "A", 2, numero, numero,
                                     25, TiposCondicionIVAClientesENUM.ResponsableInscripto, TiposDocumentoENUM.CUIT, "20111222333", "ALMACEN SUR", "", "", "", "", "POSADAS", "3300", 14, "", TiposCondicionVentaENUM.CuentaCorriente, TiposConceptoFacturaVentaENUM.Producto,
                                     Nothing, Nothing, Nothing, 0D, 0D, 1000D, 0D, 0D, 210D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 1210D, pagado, 0D, 0D, "", Integer.MinValue,
                                     TiposControlEntregaFacturaVentaENUM.Otro, 1, "", Nothing, pagado, 0D, Short.MinValue, Integer.MinValue, 0, Nothing, Nothing, 1, 1, Integer.MinValue, 0, Short.MinValue,
                                     TiposMonedaENUM.PESOS, 1D, TiposCobranzaFacturaCreditoENUM.Nulo, False, Factura(10D), Nothing, If(pagado = 0D, New DataSetASIENTOS_TESORERIA, Contado(pagado)), Nothing, Nothing, "1.0")
   End Function

   ''' <summary>Invoice B 2-n of 500 plus 21 % VAT, paid in cash, with 5 YV1, queued with that program version; its queue registro.</summary>
   Private Shared Function EnCola(trs As SqlTransaction, numero As Integer, version As String) As Integer
      ' The queued invoice carries half the quantity of FacturaContado: Factura(5) gives 500
      ' taxed, 105 IVA and 605 total, paid by Contado(605). The last argument is the version
      ' string, which the conversion test passes as Nothing for its second queued row.
      Return oCOLA_VENTAS_FACTURAS.INSERT(trs, TiposRegimenFacturacionENUM.RECE, TiposFormaEmisionFacturaENUM.WebServiceWSFEV1, #6/3/2024#, TiposComprobanteENUM.FacturaB, "B", 2, numero, numero,
                                     Integer.MinValue, TiposCondicionIVAClientesENUM.ConsumidorFinal, 99, "", "CONSUMIDOR FINAL", "", "", "", "", "", "", Short.MinValue, "", TiposCondicionVentaENUM.Contado, TiposConceptoFacturaVentaENUM.Producto,
                                     Nothing, Nothing, Nothing, 0D, 0D, 500D, 0D, 0D, 105D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 605D, 605D, 0D, 0D, "", Integer.MinValue,
                                     TiposControlEntregaFacturaVentaENUM.Factura, 1, "", Nothing, 605D, 0D, Short.MinValue, Integer.MinValue, 0, Nothing, Nothing, 1, 1, Integer.MinValue, 0, Short.MinValue,
                                     TiposMonedaENUM.PESOS, 1D, TiposCobranzaFacturaCreditoENUM.Nulo, False, Factura(5D), Nothing, Contado(605D), Nothing, Nothing, version)
   End Function

   ''' <summary>
   ''' One invoice is followed through insert, update, void, undo of the void, and delete. After
   ''' each step, the invoice, its stock entry and its treasury entry are checked together.
   ''' </summary>
   <Fact>
   Public Sub Una_factura_se_graba_con_stock_y_tesoreria_cambia_anula_restituye_y_se_borra()
      Base("ELVEDOR_TEST_VENTAS_FACTURAS")
      Dim registro As Integer
      ' registro is assigned inside the lambda; the VB closure writes to the test's local, so the
      ' value is there once EnTransaccion returns.
      BaseDatos.EnTransaccion(Sub(trs) registro = FacturaContado(trs))
      Assert.Equal(1210D, oVENTAS_FACTURAS.SELECT_IMPORTE_TOTAL(0, registro))
      ' Warehouse 1 starts with no stock, so 10 kg sold leaves -10.
      Assert.Equal(-10D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      ' The treasury entry is found by movement type Ventas and the invoice's registro. It is
      ' kept, so that the later assertions prove the update and the void act on this same entry.
      Dim asiento = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Ventas, 0, registro)
      Assert.Equal(1210D, oASIENTOS_TESORERIA.SELECT_IMPORTE_TOTAL(0, asiento))

      BaseDatos.EnTransaccion(Sub(trs)
                                 ' The update passes 12 kg (Factura(12)) with totals 1200 + 252 =
                                 ' 1452 and a Contado(1452) payment, replacing the amounts the
                                 ' insert wrote.
                                 oVENTAS_FACTURAS.UPDATE(trs, 0, registro, TiposRegimenFacturacionENUM.FORMULARIO_PREIMPRESO, TiposFormaEmisionFacturaENUM.Manual, #6/3/2024#, TiposComprobanteENUM.FacturaB, "B", 2, 31, Integer.MinValue,
                                                         TiposCondicionIVAClientesENUM.ConsumidorFinal, 99, "", "CONSUMIDOR FINAL", "", "", "", "", "", "", Short.MinValue, "", TiposCondicionVentaENUM.Contado, TiposConceptoFacturaVentaENUM.Producto,
                                                         Nothing, Nothing, Nothing, 0D, 0D, 1200D, 0D, 0D, 252D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 1452D, 1452D, 0D, 0D, "", Integer.MinValue,
                                                         TiposControlEntregaFacturaVentaENUM.Factura, 1, "", Nothing, 1452D, 0D, Short.MinValue, Integer.MinValue, 0, Integer.MinValue, Integer.MinValue, 1, 1, registro, 0, Short.MinValue,
                                                         TiposMonedaENUM.PESOS, 1D, False, Factura(12D), Nothing, Contado(1452D), Nothing)
                              End Sub)
      Assert.Equal(1452D, oVENTAS_FACTURAS.SELECT_IMPORTE_TOTAL(0, registro))
      ' -12 rather than -22: the update replaces the invoice's stock movement instead of adding
      ' one next to the first.
      Assert.Equal(-12D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      ' The same asiento number now totals 1452, so the treasury entry was rewritten rather than
      ' created anew.
      Assert.Equal(1452D, oASIENTOS_TESORERIA.SELECT_IMPORTE_TOTAL(0, asiento))

      ' The void goes through Central, so it receives both the program's transaction and the
      ' central one; both are committed when Central returns.
      Central(Sub(trs, central) oVENTAS_FACTURAS.UPDATE_ANULAR(trs, central, 0, registro))
      Assert.True(oVENTAS_FACTURAS.SELECT_ANULADO(0, registro))
      Assert.True(oASIENTOS_TESORERIA.SELECT_ANULADO(0, asiento))
      ' The query has no WHERE and reads the first ASIENTOS_STOCK row. That row is the invoice's
      ' stock entry only because the update above left a single stock entry.
      Assert.True(CBool(Tesoreria.Valor("SELECT ANULADO FROM ASIENTOS_STOCK")))

      ' Undoing the void must clear all three flags that the void set: the invoice's, the treasury
      ' entry's and the stock entry's.
      Central(Sub(trs, central) oVENTAS_FACTURAS.UPDATE_REVERTIR_ANULAR(trs, central, 0, registro))
      Assert.False(oVENTAS_FACTURAS.SELECT_ANULADO(0, registro))
      Assert.False(oASIENTOS_TESORERIA.SELECT_ANULADO(0, asiento))
      Assert.False(CBool(Tesoreria.Valor("SELECT ANULADO FROM ASIENTOS_STOCK")))

      ' The delete takes the stock and treasury entries with it. SELECT_REGISTRO returning 0 is
      ' how "no entry" shows in this test and the next.
      BaseDatos.EnTransaccion(Sub(trs) oVENTAS_FACTURAS.DELETE(trs, 0, registro))
      Assert.False(oVENTAS_FACTURAS.EXISTE(CByte(0), registro))
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal(0, oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Ventas, 0, registro))
   End Sub

   ''' <summary>
   ''' A cash invoice changed to current account loses its own treasury entry, and only that one:
   ''' an earlier treasury transaction with a cheque, whose entry has the invoice's number, stays.
   ''' </summary>
   <Fact>
   Public Sub Una_factura_de_contado_pasada_a_cuenta_corriente_borra_su_asiento_de_tesoreria_y_no_otro()
      ' Treasury transactions get their own table here, so an unrelated treasury entry can exist
      ' alongside the invoice's.
      Base("ELVEDOR_TEST_VENTAS_FACTURAS_CC", AddressOf oTRANSACCIONES_TESORERIA.CREATE)
      Dim transaccion, registro As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' The treasury transaction is recorded with the values of
                                 ' Tesoreria.ValoresDeUnAsiento, in the same committed transaction
                                 ' as the invoice.
                                 transaccion = oTRANSACCIONES_TESORERIA.INSERT(trs, #6/1/2024#, "RECIBO", "1.1", "X", 1, 15, Integer.MinValue, 7, 1, "20111111112", "PROVEEDOR UNO", "COBRO VARIOS", 1000D, 0D, TiposMonedaENUM.PESOS, 1D, 1, Tesoreria.ValoresDeUnAsiento())
                                 registro = FacturaContado(trs)
                              End Sub)
      Dim otro = oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Transaccion, 0, transaccion)
      ' This is the condition the test needs: the transaction's treasury entry has the same
      ' registro as the invoice. Removing the invoice's entry by that number alone would therefore
      ' also hit this one.
      Assert.Equal(registro, otro)
      ' The invoice, still paid in cash, has its own Ventas entry before the update.
      Assert.NotEqual(0, oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Ventas, 0, registro))

      BaseDatos.EnTransaccion(Sub(trs)
                                 ' The switch to current account sends paid 0 and an empty
                                 ' treasury dataset, with the same 10 kg and 1210 total.
                                 oVENTAS_FACTURAS.UPDATE(trs, 0, registro, TiposRegimenFacturacionENUM.FORMULARIO_PREIMPRESO, TiposFormaEmisionFacturaENUM.Manual, #6/3/2024#, TiposComprobanteENUM.FacturaB, "B", 2, 31, Integer.MinValue,
                                                         TiposCondicionIVAClientesENUM.ConsumidorFinal, 99, "", "CONSUMIDOR FINAL", "", "", "", "", "", "", Short.MinValue, "", TiposCondicionVentaENUM.CuentaCorriente, TiposConceptoFacturaVentaENUM.Producto,
                                                         Nothing, Nothing, Nothing, 0D, 0D, 1000D, 0D, 0D, 210D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 1210D, 0D, 0D, 0D, "", Integer.MinValue,
                                                         TiposControlEntregaFacturaVentaENUM.Factura, 1, "", Nothing, 0D, 0D, Short.MinValue, Integer.MinValue, 0, Integer.MinValue, Integer.MinValue, 1, 1, registro, 0, Short.MinValue,
                                                         TiposMonedaENUM.PESOS, 1D, False, Factura(10D), Nothing, New DataSetASIENTOS_TESORERIA, Nothing)
                              End Sub)
      ' The invoice's own Ventas entry is gone once nothing is paid in cash.
      Assert.Equal(0, oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Ventas, 0, registro))
      ' The transaction's entry is still found under the same number with its full 1000 total, so
      ' the removal was limited to movement type Ventas.
      Assert.Equal(otro, oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Transaccion, 0, transaccion))
      Assert.Equal(1000D, oASIENTOS_TESORERIA.SELECT_IMPORTE_TOTAL(0, otro))
      ' The cheque written with the transaction's values survives, so the entry's detail tables
      ' were not touched either.
      Assert.Equal("NACION", Tesoreria.Valor("SELECT BANCO FROM ASIENTOS_TESORERIA_CHEQUES_TERCEROS"))
      ' The imputation lines left number 8 after the invoice's entry was removed.
      Assert.Equal(8, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_TESORERIA_IMPUTACIONES")))
   End Sub

   <Fact>
   Public Sub Una_factura_en_cola_se_convierte_en_factura_con_su_cae()
      ' Besides the queue tables, the queue's own treasury tables and TABLA_CAJAS are created,
      ' because conversion reads from both the invoice and treasury queues.
      Base("ELVEDOR_TEST_COLA_VENTAS_FACTURAS", AddressOf oTABLA_CAJAS.CREATE, AddressOf oCOLA_VENTAS_FACTURAS.CREATE, AddressOf oCOLA_VENTAS_FACTURAS_ITEMS.CREATE, AddressOf oCOLA_VENTAS_FACTURAS_IMPUESTOS.CREATE,
           AddressOf oCOLA_VENTAS_FACTURAS_COMPROBANTES_ASOCIADOS.CREATE, AddressOf oCOLA_VENTAS_FACTURAS_ERRORES.CREATE, AddressOf oCOLA_VENTAS_FACTURAS_FACTURAS.CREATE, AddressOf oCOLA_VENTAS_FACTURAS_PEDIDOS.CREATE,
           AddressOf oCOLA_VENTAS_FACTURAS_REMITOS.CREATE, AddressOf oCOLA_ASIENTOS_TESORERIA.CREATE, AddressOf oCOLA_ASIENTOS_TESORERIA_IMPUTACIONES.CREATE, AddressOf oCOLA_ASIENTOS_TESORERIA_TARJETAS_DEBITO.CREATE,
           AddressOf oCOLA_ASIENTOS_TESORERIA_TARJETAS_CREDITO.CREATE, AddressOf oCOLA_ASIENTOS_TESORERIA_CHEQUES_TERCEROS.CREATE, AddressOf oCOLA_ASIENTOS_TESORERIA_VALES_COMPRA.CREATE)
      Dim cola, registro As Integer
      ' The queued invoice is committed in its own transaction before the conversion, as happens
      ' when the queue is filled first and processed later.
      BaseDatos.EnTransaccion(Sub(trs) cola = EnCola(trs, 32, "1.0"))
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' The conversion copies queued row cola into VENTAS_FACTURAS with
                                 ' the given CAE and its date, and returns the new invoice's
                                 ' registro.
                                 registro = oVENTAS_FACTURAS.INSERT_FROM_COLA_VENTAS_FACTURAS(trs, 0, cola, "74123456789012", #6/13/2024#, "1.0")
                                 ' The queue row is marked Grabado in the same transaction as the
                                 ' conversion, so the invoice's creation and the queue's state are
                                 ' committed together.
                                 oCOLA_VENTAS_FACTURAS.UPDATE_BORRADO_TRUE(trs, 0, cola, TiposEstadoColaENUM.Grabado)
                              End Sub)
      Assert.Equal("74123456789012", oVENTAS_FACTURAS.SELECT_NUMERO_CAE(0, registro))
      Assert.Equal(605D, oVENTAS_FACTURAS.SELECT_IMPORTE_TOTAL(0, registro))
      Assert.Equal(5D, oVENTAS_FACTURAS.SELECT_ITEMS_CANTIDAD(0, registro, 1))
      ' Stock is booked at conversion: 5 kg out of warehouse 1 gives -5.
      Assert.Equal(-5D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      ' The treasury entry built from the queued Contado(605) is found under the new invoice's
      ' registro.
      Assert.Equal(605D, oASIENTOS_TESORERIA.SELECT_IMPORTE_TOTAL(0, oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.Ventas, 0, registro)))
      Assert.Equal(TiposEstadoColaENUM.Grabado, oCOLA_VENTAS_FACTURAS.SELECT_TIPO_ESTADO_COLA(0, cola))

      ' One queued without the program's version stores none.
      BaseDatos.EnTransaccion(Sub(trs) cola = EnCola(trs, 33, Nothing))
      ' A Nothing version is stored as NULL in VER, which reads back as DBNull.Value.
      Assert.Equal(DBNull.Value, Tesoreria.Valor("SELECT VER FROM COLA_VENTAS_FACTURAS WHERE REGISTRO = " & cola))
   End Sub

   ''' <summary>
   ''' A queued invoice linked to a delivery note that only the central database holds, voided there, counts it as voided.
   ''' </summary>
   <Fact>
   Public Sub Una_factura_en_cola_cuenta_como_anulado_el_remito_anulado_de_la_base_central()
      ' This first database becomes the central one, through Base's call to
      ' ParametrosConexionBaseDatosCentral.
      Base("ELVEDOR_TEST_COLA_REMITOS_CENTRAL", AddressOf oVENTAS_REMITOS.CREATE)
      ' Delivery note 5 of local 0 is written directly with ANULADO = 1, only in this central
      ' database.
      BaseDatos.EnTransaccion(Sub(trs) Call New SqlCommand("INSERT INTO VENTAS_REMITOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, ANULADO) VALUES (" & mDB.REGISTRO_CUIT & ", 0, 5, 1)", trs.Connection, trs).ExecuteNonQuery())
      ' The station's own database, with the queue; the central one stays.
      BaseDatos.Nueva("ELVEDOR_TEST_COLA_REMITOS_LOCAL")
      ' The new local database gets an empty VENTAS_REMITOS, so note 5 exists nowhere but in the
      ' central database.
      BaseDatos.EnTransaccion(Sub(trs)
                                 oVENTAS_REMITOS.CREATE(trs)
                                 oCOLA_VENTAS_FACTURAS_REMITOS.CREATE(trs)
                                 Call New SqlCommand("INSERT INTO COLA_VENTAS_FACTURAS_REMITOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_REMITO, REGISTRO_REMITO, RENGLON_REMITO, CANTIDAD) VALUES (" & mDB.REGISTRO_CUIT & ", 0, 1, 1, 0, 5, 1, 10)", trs.Connection, trs).ExecuteNonQuery()
                              End Sub)
      ' The count is 1 only if the voided note is read from the central database, since the local
      ' VENTAS_REMITOS is empty.
      Assert.Equal(1, oCOLA_VENTAS_FACTURAS_REMITOS.SELECT_COUNT_ANULADOS(0, 1))
   End Sub

   <Fact>
   Public Sub Un_remito_se_factura_y_al_anular_la_factura_vuelve_a_pendiente()
      ' Delivery notes and their items are created on top of Base's tables.
      Base("ELVEDOR_TEST_VENTAS_REMITOS", AddressOf oVENTAS_REMITOS.CREATE, AddressOf oVENTAS_REMITOS_ITEMS.CREATE)
      Dim dsr As New DataSetVENTAS_REMITOS
      VentasTests.Fila(Of DataSetVENTAS_REMITOS.VENTAS_REMITOS_ITEMSRow)(dsr.VENTAS_REMITOS_ITEMS, "RENGLON", 1, "CODIGO", "YV1", "DESCRIPCION", "YERBA VERDE", "UNIDAD_MEDIDA", "KG", "CANTIDAD", 10D)
      ' The column is set to DBNull after Fila, so the note's line carries no cost concept.
      dsr.VENTAS_REMITOS_ITEMS(0)("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS") = DBNull.Value
      Dim remito, registro As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Note R 2-77 of client 25 for 10 kg, whose invoicing is
                                 ' controlled against the invoices that point to it.
                                 remito = oVENTAS_REMITOS.INSERT(trs, TiposRemitoVentaENUM.RemitoR, TiposFormaEmisionRemitosENUM.Manual, #6/3/2024#, "R", 2, 77, TiposDestinatarioRemitosVentaENUM.Cliente, 25, TiposCondicionIVAClientesENUM.ResponsableInscripto,
                                                                 TiposDocumentoENUM.CUIT, "20111222333", "ALMACEN SUR", "", "", "", "", "POSADAS", "3300", 14, 0, "", TiposDocumentoENUM.DNI, "", "", "", 14, 14, 0D, 0D, 10D, "",
                                                                 TiposCondicionVentaENUM.CuentaCorriente, "", "", "", "", 1, TiposControlFacturacionRemitoENUM.Controlado, 1, 1, Integer.MinValue, 0, Short.MinValue, False, False, dsr)
                              End Sub)
      ' The delivery note alone takes the 10 kg out of warehouse 1.
      Assert.Equal(-10D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      ' The last number of its point of sale, letter and type, here and on the central server.
      Assert.Equal({77L, 77L}, {oVENTAS_REMITOS.SELECT_MAX_NUMERO2(2, "R", TiposRemitoVentaENUM.RemitoR), oSERVIDOR_CENTRAL_VENTAS_REMITOS.SELECT_MAX_NUMERO2(2, "R", TiposRemitoVentaENUM.RemitoR)})

      Dim ds = Factura(10D)
      VentasTests.Fila(Of DataSetVENTAS_FACTURAS.VENTAS_FACTURAS_REMITOSRow)(ds.VENTAS_FACTURAS_REMITOS, "RENGLON", 1, "NUMERO_LOCAL_REMITO", 0, "REGISTRO_REMITO", remito, "RENGLON_REMITO", 1, "CANTIDAD", 10D)
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Control of delivery is Remito and nothing is paid, so an empty
                                 ' treasury dataset is passed.
                                 registro = oVENTAS_FACTURAS.INSERT(trs, TiposRegimenFacturacionENUM.FORMULARIO_PREIMPRESO, TiposFormaEmisionFacturaENUM.Manual, #6/4/2024#, TiposComprobanteENUM.FacturaA, "A", 2, 40, 40,
                                                                   25, TiposCondicionIVAClientesENUM.ResponsableInscripto, TiposDocumentoENUM.CUIT, "20111222333", "ALMACEN SUR", "", "", "", "", "POSADAS", "3300", 14, "", TiposCondicionVentaENUM.CuentaCorriente, TiposConceptoFacturaVentaENUM.Producto,
                                                                   Nothing, Nothing, Nothing, 0D, 0D, 1000D, 0D, 0D, 210D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, 1210D, 0D, 0D, 0D, "", Integer.MinValue,
                                                                   TiposControlEntregaFacturaVentaENUM.Remito, 1, "", Nothing, 0D, 0D, Short.MinValue, Integer.MinValue, 0, Nothing, Nothing, 1, 1, Integer.MinValue, 0, Short.MinValue,
                                                                   TiposMonedaENUM.PESOS, 1D, TiposCobranzaFacturaCreditoENUM.Nulo, False, ds, Nothing, New DataSetASIENTOS_TESORERIA, Nothing, Nothing, "1.0")
                              End Sub)
      ' Both sides record the 10 kg: the note as invoiced and the invoice as delivered.
      Assert.Equal(10D, oVENTAS_REMITOS.SELECT_ITEMS_CANTIDAD_FACTURADO(0, remito, 1))
      Assert.Equal(10D, oVENTAS_FACTURAS.SELECT_ITEMS_CANTIDAD_REMITIDO(0, registro, 1))
      ' Still -10: an invoice tied to a delivery note takes no stock of its own.
      Assert.Equal(-10D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))

      ' Voiding the invoice returns both quantities to 0, so the note is pending invoicing again.
      Central(Sub(trs, central) oVENTAS_FACTURAS.UPDATE_ANULAR(trs, central, 0, registro))
      Assert.Equal(0D, oVENTAS_REMITOS.SELECT_ITEMS_CANTIDAD_FACTURADO(0, remito, 1))
      Assert.Equal(0D, oVENTAS_FACTURAS.SELECT_ITEMS_CANTIDAD_REMITIDO(0, registro, 1))
   End Sub

   <Fact>
   Public Sub Un_recibo_cancela_facturas_en_cuenta_corriente_y_al_anularse_las_deja_impagas()
      ' The receipt's tables are added on top of Base; the receipt's treasury entry uses the
      ' tables Base already creates.
      Base("ELVEDOR_TEST_RECIBOS", AddressOf oRECIBOS.CREATE, AddressOf oRECIBOS_FACTURAS.CREATE, AddressOf oRECIBOS_VALES_COMPRA.CREATE, AddressOf oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.CREATE, AddressOf oRECIBOS_OTROS_CONCEPTOS.CREATE)
      Dim registro, recibo As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Invoice A 2-41 is left fully unpaid: 1210 on the current
                                 ' account.
                                 registro = FacturaCuentaCorriente(trs, 41, 0D)
                              End Sub)
      Dim ds As New DataSetVENTAS_RECIBOS
      ' The receipt line applies 1000 to that invoice, in pesos at rate 1 on both sides.
      VentasTests.Fila(Of DataSetVENTAS_RECIBOS.RECIBOS_FACTURASRow)(ds.RECIBOS_FACTURAS, "NUMERO_LOCAL_FACTURA", 0, "REGISTRO_FACTURA", registro, "RENGLON", 1, "IMPORTE", 1000D, "DESCRIPCION", "FA A 0002-00000041", "TIPO_MONEDA", 1, "COTIZACION_MONEDA_FACTURA", 1D, "COTIZACION_MONEDA_RECIBO", 1D)
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Receipt 2-9 of client 25 for 1000, paid in cash through
                                 ' Contado(1000).
                                 recibo = oRECIBOS.INSERT(trs, TiposFormaEmisionReciboXENUM.Manual, #6/10/2024#, 2, 9, "", 25, "ALMACEN SUR", TiposDocumentoENUM.CUIT, "20111222333", "", "", "", "", "POSADAS", "3300", 14S, "",
                                                          1000D, 0D, 0D, 0D, 0D, 0D, 1000D, 0D, 0D, 0D, TiposMonedaENUM.PESOS, 1D, Short.MinValue, Integer.MinValue, 0, "", ds, Contado(1000D), Nothing, "1.0")
                              End Sub)
      ' 1210 owed less the 1000 applied leaves 210.
      Assert.Equal(210D, oVENTAS_FACTURAS.SELECT_SALDO(0, registro))
      Assert.Equal(1000D, oRECIBOS.SELECT_IMPORTE_TOTAL(recibo))
      ' The receipt gets its own treasury entry, under movement type ReciboX, for the 1000.
      Assert.Equal(1000D, oASIENTOS_TESORERIA.SELECT_IMPORTE_TOTAL(0, oASIENTOS_TESORERIA.SELECT_REGISTRO(TiposMovimientosTesoreriaENUM.ReciboX, 0, recibo)))

      ' Voiding the receipt undoes its application, so the balance goes back to the full 1210.
      BaseDatos.EnTransaccion(Sub(trs) oRECIBOS.UPDATE_ANULAR(trs, recibo))
      Assert.True(oRECIBOS.SELECT_ANULADO(recibo))
      Assert.Equal(1210D, oVENTAS_FACTURAS.SELECT_SALDO(0, registro))
   End Sub

   ''' <summary>
   ''' Work on the program's database and, in a second transaction, on the central one, both
   ''' committed.
   ''' </summary>
   Friend Shared Sub Central(trabajo As Action(Of SqlTransaction, SqlTransaction))
      ' The central connection is separate from the one BaseDatos uses, even when both reach the
      ' same database, as they do here.
      Using cnc As New SqlConnection(oDBCentral.CADENA_CONEXION_SQLSERVER_CENTRAL)
         cnc.Open()
         ' The central transaction is open before the program's one starts, so trabajo receives
         ' both.
         Dim central = cnc.BeginTransaction()
         ' trabajo runs inside the program's transaction; if it throws, the call below is never
         ' reached.
         BaseDatos.EnTransaccion(Sub(trs) trabajo(trs, central))
         ' The central transaction is committed only after EnTransaccion has returned. Otherwise
         ' it is rolled back when End Using closes the connection with the transaction still
         ' pending.
         central.Commit()
      End Using
   End Sub

   ''' <summary>
   ''' A delivery note of local 1 points to an invoice of local 0: voiding the invoice takes the
   ''' quantity off both lines, and undoing the void puts it back on both.
   ''' </summary>
   <Fact>
   Public Sub Anular_y_restituir_una_factura_a_la_que_apunta_un_remito_de_otro_local()
      ' Delivery notes are created on top of Base's invoice tables.
      Base("ELVEDOR_TEST_VENTAS_REMITOS_OTRO_LOCAL", AddressOf oVENTAS_REMITOS.CREATE, AddressOf oVENTAS_REMITOS_ITEMS.CREATE)
      Dim dsr As New DataSetVENTAS_REMITOS
      VentasTests.Fila(Of DataSetVENTAS_REMITOS.VENTAS_REMITOS_ITEMSRow)(dsr.VENTAS_REMITOS_ITEMS, "RENGLON", 1, "CODIGO", "YV1", "DESCRIPCION", "YERBA VERDE", "UNIDAD_MEDIDA", "KG", "CANTIDAD", 10D)
      dsr.VENTAS_REMITOS_ITEMS(0)("REGISTRO_ASIENTOS_COSTOS_CONCEPTOS") = DBNull.Value
      Dim remito, registro As Integer
      ' The invoice is recorded while the station is local 0, so its key is local 0.
      BaseDatos.EnTransaccion(Sub(trs) registro = FacturaContado(trs))
      ' P_NUMERO_LOCAL is shared state, read by the inserts. Setting it to 1 makes the note and
      ' its link rows belong to local 1.
      mDB.P_NUMERO_LOCAL = 1
      Try
         BaseDatos.EnTransaccion(Sub(trs)
                                    ' Note R 3-78 for 10 kg, recorded under local 1.
                                    remito = oVENTAS_REMITOS.INSERT(trs, TiposRemitoVentaENUM.RemitoR, TiposFormaEmisionRemitosENUM.Manual, #6/3/2024#, "R", 3, 78, TiposDestinatarioRemitosVentaENUM.Cliente, 25, TiposCondicionIVAClientesENUM.ResponsableInscripto,
                                                                    TiposDocumentoENUM.CUIT, "20111222333", "ALMACEN SUR", "", "", "", "", "POSADAS", "3300", 14, 0, "", TiposDocumentoENUM.DNI, "", "", "", 14, 14, 0D, 0D, 10D, "",
                                                                    TiposCondicionVentaENUM.CuentaCorriente, "", "", "", "", 1, TiposControlFacturacionRemitoENUM.Controlado, 1, 1, Integer.MinValue, 0, Short.MinValue, False, False, dsr)
                                    oVENTAS_REMITOS_FACTURAS.INSERT(trs, 1, remito, 1, 0, registro, 1, 10D)
                                 End Sub)
      Finally
         ' The Finally restores local 0 even when the insert throws, so that the rest of this test
         ' and later tests run as local 0.
         mDB.P_NUMERO_LOCAL = 0
      End Try
      ' The note is read under local 1 and the invoice under local 0; both show the 10 kg linked.
      Assert.Equal(10D, oVENTAS_REMITOS.SELECT_ITEMS_CANTIDAD_FACTURADO(1, remito, 1))
      Assert.Equal(10D, oVENTAS_FACTURAS.SELECT_ITEMS_CANTIDAD_REMITIDO(0, registro, 1))

      ' The void must reach the note of the other local: both quantities drop to 0.
      Central(Sub(trs, central) oVENTAS_FACTURAS.UPDATE_ANULAR(trs, central, 0, registro))
      Assert.Equal(0D, oVENTAS_REMITOS.SELECT_ITEMS_CANTIDAD_FACTURADO(1, remito, 1))
      Assert.Equal(0D, oVENTAS_FACTURAS.SELECT_ITEMS_CANTIDAD_REMITIDO(0, registro, 1))

      ' Undoing the void puts the 10 kg back on both lines.
      Central(Sub(trs, central) oVENTAS_FACTURAS.UPDATE_REVERTIR_ANULAR(trs, central, 0, registro))
      Assert.Equal(10D, oVENTAS_REMITOS.SELECT_ITEMS_CANTIDAD_FACTURADO(1, remito, 1))
      Assert.Equal(10D, oVENTAS_FACTURAS.SELECT_ITEMS_CANTIDAD_REMITIDO(0, registro, 1))
   End Sub

   <Fact>
   Public Sub Anular_parte_de_un_renglon_rehace_el_asiento_de_stock_sin_duplicarlo()
      ' The partial-void test starts from the 10 kg cash invoice of FacturaContado.
      Base("ELVEDOR_TEST_VENTAS_FACTURAS_ANULADO")
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = FacturaContado(trs))
      Assert.Equal(-10D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))

      BaseDatos.EnTransaccion(Sub(trs) oVENTAS_FACTURAS.UPDATE_CANTIDAD_ANULADO(trs, 0, registro, 1, 4D, ""))
      Assert.Equal(4D, oVENTAS_FACTURAS.SELECT_ITEMS_CANTIDAD_ANULADO(0, registro, 1))
      ' -6 = -10 + 4: the stock entry is rebuilt for the 6 kg still sold. If the new movement were
      ' added next to the old one, the stock would show -16 instead.
      Assert.Equal(-6D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
   End Sub

   ''' <summary>
   ''' Client 25 with an uncollectible account invoice of 1210, 210 of it paid in cash: counted with the uncollectible
   ''' invoices it owes 1000, and without them nothing.
   ''' </summary>
   <Fact>
   Public Sub El_saldo_con_las_facturas_incobrables_descuenta_su_parte_de_contado()
      ' The tables created here are those the client balance query reads: receipts, their invoice
      ' lines, vouchers and payments on account.
      Base("ELVEDOR_TEST_SALDO_CLIENTE", AddressOf oRECIBOS.CREATE, AddressOf oRECIBOS_FACTURAS.CREATE, AddressOf oRECIBOS_VALES_COMPRA.CREATE, AddressOf oRECIBOS_IMPUTACIONES_PAGOS_A_CUENTA.CREATE, AddressOf oVALES_COMPRA.CREATE)
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Invoice 2-42 owes 1210, with 210 paid in cash.
                                 FacturaCuentaCorriente(trs, 42, 210D)
                                 ' With no WHERE, the update marks every invoice as uncollectible;
                                 ' here that is only invoice 42.
                                 Call New SqlCommand("UPDATE VENTAS_FACTURAS SET INCOBRABLE = 1", trs.Connection, trs).ExecuteNonQuery()
                              End Sub)
      ' The two calls differ only in their fifth argument. Here the balance is 1210 less the 210
      ' paid in cash, that is 1000.
      Assert.Equal(1000D, oTABLA_CLIENTES.SELECT_CTACTE_SALDO(25, Nothing, Nothing, True, False, TiposMonedaENUM.PESOS))
      ' With the other value of that argument, the uncollectible invoice is left out and the
      ' balance is 0.
      Assert.Equal(0D, oTABLA_CLIENTES.SELECT_CTACTE_SALDO(25, Nothing, Nothing, True, True, TiposMonedaENUM.PESOS))
   End Sub

   ''' <summary>
   ''' The invoice listing counts each invoice's own delivery notes: local 1's invoice, with the REGISTRO of local 0's
   ''' that has one, counts none.
   ''' </summary>
   <Fact>
   Public Sub La_lista_de_facturas_cuenta_los_remitos_de_cada_local()
      ' Compras.Completa builds the full set of tables that the listing's SQL joins.
      Compras.Completa("ELVEDOR_TEST_LISTA_FACTURAS")
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Two invoices share REGISTRO 1, in locals 0 and 1. The only
                                 ' delivery-note link belongs to local 0's.
                                 For Each orden In {"INSERT INTO VENTAS_FACTURAS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, ANULADO, BORRADO) VALUES (@C, 0, 1, 0, 0)",
                                                  "INSERT INTO VENTAS_FACTURAS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, ANULADO, BORRADO) VALUES (@C, 1, 1, 0, 0)",
                                                  "INSERT INTO VENTAS_FACTURAS_REMITOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, RENGLON, NUMERO_LOCAL_REMITO, REGISTRO_REMITO, RENGLON_REMITO, CANTIDAD) VALUES (@C, 0, 1, 1, 0, 5, 1, 10)"}
                                    Dim cmd As New SqlCommand(orden, trs.Connection, trs)
                                    ' One parameter serves all three statements, placing the rows
                                    ' under this company's REGISTRO_CUIT.
                                    cmd.Parameters.AddWithValue("@C", mDB.REGISTRO_CUIT)
                                    cmd.ExecuteNonQuery()
                                 Next
                              End Sub)
      Dim dt As New DataTable
      ' The listing SQL is filtered to this company and ordered by NUMERO_LOCAL, so row 0 is local
      ' 0's invoice and row 1 is local 1's.
      Using da As New SqlDataAdapter(oVENTAS_FACTURAS.SQL(TiposConversionMonetariaENUM.MonedaLocal) & " WHERE VENTAS_FACTURAS.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " ORDER BY VENTAS_FACTURAS.NUMERO_LOCAL", mDB.CADENA_CONEXION_SQLSERVER)
         da.Fill(dt)
      End Using
      ' The counts are 1 and 0, so the link count matches on NUMERO_LOCAL as well as REGISTRO. If
      ' it matched on REGISTRO alone, local 1's invoice would also show 1.
      Assert.Equal({1, 0}, dt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("COUNT_VENTAS_FACTURAS_REMITOS"))))
   End Sub

End Class
