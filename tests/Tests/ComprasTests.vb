Imports TelvoRo
Imports Xunit

''' <summary>
''' Purchase jobs through TelvoRo's own classes on the SQL Server stand-in: a purchase order, a
''' cost entry by concept and by destination, and a purchase voucher.
''' </summary>
Public Class ComprasTests

   <Fact>
   Public Sub Una_orden_de_compra_se_graba_con_items_y_destinos_se_modifica_anula_y_borra()
      Tesoreria.Empresa("ELVEDOR_TEST_ORDEN_COMPRA")
      BaseDatos.EnTransaccion(AddressOf Compras.CrearTablasOrdenes)
      Dim ds = Compras.OrdenDeDiezBolsas()
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oCOMPRAS_ORDENES_COMPRA.INSERT(trs, #2024-03-05#, 1, 40, 7, "PROVEEDOR UNO", "YERBA", #2024-03-31#, ds))

      Assert.Equal(registro, oCOMPRAS_ORDENES_COMPRA.SELECT_REGISTRO(1, 40))
      Assert.Equal("BOLSA 50 KG", oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_DESCRIPCION(registro, 1))
      Assert.Equal(6D, oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.SELECT_CANTIDAD(registro, "Y1", 2))
      Assert.Equal(10D, oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_CANTIDAD_ORDENES("Y1", #2024-03-01#, #2024-04-30#))

      ds.COMPRAS_ORDENES_COMPRA_ITEMS(0).CANTIDAD = 12D
      BaseDatos.EnTransaccion(Sub(trs) oCOMPRAS_ORDENES_COMPRA.UPDATE(trs, registro, #2024-03-05#, 1, 40, 7, "PROVEEDOR UNO", "YERBA", #2024-03-31#, ds))
      Assert.Equal(12D, oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_CANTIDAD_ORDENES("Y1", #2024-03-01#, #2024-04-30#))

      BaseDatos.EnTransaccion(Sub(trs) oCOMPRAS_ORDENES_COMPRA.UPDATE_ANULAR(trs, registro))
      Assert.True(oCOMPRAS_ORDENES_COMPRA.SELECT_ANULADO(registro))
      Assert.Equal(0D, oCOMPRAS_ORDENES_COMPRA_ITEMS.SELECT_CANTIDAD_ORDENES("Y1", #2024-03-01#, #2024-04-30#))

      BaseDatos.EnTransaccion(Sub(trs) oCOMPRAS_ORDENES_COMPRA.DELETE(trs, registro))
      Assert.False(oCOMPRAS_ORDENES_COMPRA.EXISTE(1, 40))
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS")))
   End Sub

   <Fact>
   Public Sub Un_asiento_de_costo_por_concepto_se_reparte_en_destinos_de_la_orden_y_manuales()
      Tesoreria.Empresa("ELVEDOR_TEST_COSTOS")
      BaseDatos.EnTransaccion(Sub(trs)
                                 Compras.CrearTablasOrdenes(trs)
                                 oASIENTOS_COSTOS_CONCEPTOS.CREATE(trs)
                                 oASIENTOS_COSTOS_DESTINOS.CREATE(trs)
                              End Sub)
      Dim orden As Integer
      BaseDatos.EnTransaccion(Sub(trs) orden = oCOMPRAS_ORDENES_COMPRA.INSERT(trs, #2024-03-05#, 1, 40, 7, "PROVEEDOR UNO", "YERBA", #2024-03-31#, Compras.OrdenDeDiezBolsas()))
      Dim asiento As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 asiento = oASIENTOS_COSTOS_CONCEPTOS.INSERT(trs, mTiposGeneral.TiposMovimientosAsientosCostosConceptosENUM.AsientoManual, #2024-03-06#, "A", 1, 40, "FACTURA", 7, "PROVEEDOR UNO", 1, mTiposGeneral.TiposConceptoCostoENUM.ItemVenta, "Y1", "BOLSA 50 KG", "BOLSA", 10D, 400D)
                                 oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.GRABAR_ASIENTOS_COSTOS_DESTINOS(trs, orden, asiento, "Y1", 40D)
                                 oASIENTOS_COSTOS_DESTINOS.INSERT(trs, 0, asiento, mTiposGeneral.TiposMovimientosAsientosCostosDestinosENUM.Manual, #2024-03-06#, 1, 40, "A MANO", 3, 1D, 40D)
                                 oASIENTOS_COSTOS_CONCEPTOS.UPDATE_CANTIDAD_DESTINADOS(trs, 0, asiento)
                              End Sub)

      Assert.Equal(40D, oASIENTOS_COSTOS_CONCEPTOS.SELECT_PRECIO(0, asiento))
      Assert.Equal(11D, oASIENTOS_COSTOS_CONCEPTOS.SELECT_CANTIDAD_DESTINADA(0, asiento))
      Assert.Equal(10D, CDec(Tesoreria.Valor("SELECT CANTIDAD_DESTINADOS_ORDENES_COMPRA FROM ASIENTOS_COSTOS_CONCEPTOS")))
      Assert.Equal(1D, CDec(Tesoreria.Valor("SELECT CANTIDAD_DESTINADOS_MANUAL FROM ASIENTOS_COSTOS_CONCEPTOS")))
      Assert.Equal(240D, CDec(Tesoreria.Valor("SELECT IMPORTE FROM ASIENTOS_COSTOS_DESTINOS WHERE REGISTRO_CENTRO_COSTO = 2")))

      BaseDatos.EnTransaccion(Sub(trs) oASIENTOS_COSTOS_CONCEPTOS.DELETE(trs, 0, asiento))
      Assert.False(oASIENTOS_COSTOS_CONCEPTOS.EXISTE(asiento))
      Assert.Equal(0, CInt(Tesoreria.Valor("SELECT COUNT(*) FROM ASIENTOS_COSTOS_DESTINOS")))
   End Sub

   <Fact>
   Public Sub Un_vale_de_compra_se_emite_numerado_se_usa_en_parte_y_se_anula()
      Tesoreria.Empresa("ELVEDOR_TEST_VALES_COMPRA")
      oDBCentral.ParametrosConexionBaseDatosCentral(BaseDatos.SERVIDOR, "", BaseDatos.LOGIN, BaseDatos.PASSWORD, "ELVEDOR_TEST_VALES_COMPRA")
      BaseDatos.EnTransaccion(Sub(trs) oVALES_COMPRA.CREATE(trs))
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oVALES_COMPRA.INSERT(trs, 3, #2024-03-05#, "A", oVALES_COMPRA.SELECT_ULTIMO_NUMERO(trs, "A") + 1, 500D, 500D, 0D, "", Integer.MinValue, Integer.MinValue, 0))

      Assert.Equal(registro, oVALES_COMPRA.REGISTRO("A", 1))
      Assert.Equal(500D, oVALES_COMPRA.SELECT_IMPORTE(registro))
      Assert.Equal(registro, oVALES_COMPRA.SELECT_REGISTRO_ORIGINAL(registro))

      BaseDatos.EnTransaccion(Sub(trs) oVALES_COMPRA.UPDATE_IMPORTE_USADO(trs, registro, 120D))
      Assert.Equal(120D, oVALES_COMPRA.SELECT_IMPORTE_USADO(registro))

      BaseDatos.EnTransaccion(Sub(trs) oVALES_COMPRA.UPDATE_ANULADO(trs, registro, True, "DEVUELTO"))
      Assert.True(oVALES_COMPRA.SELECT_ANULADO(registro))
   End Sub

End Class

''' <summary>
''' What the purchase tests share: the purchase-order tables and an order.
''' </summary>
Public Module Compras

   Public Sub CrearTablasOrdenes(trs As SqlClient.SqlTransaction)
      oCOMPRAS_ORDENES_COMPRA.CREATE(trs)
      oCOMPRAS_ORDENES_COMPRA_ITEMS.CREATE(trs)
      oCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.CREATE(trs)
   End Sub

   ''' <summary>
   ''' Ten bags of item Y1, six of them for cost centre 2 and four for cost centre 5.
   ''' </summary>
   Public Function OrdenDeDiezBolsas() As DataSetCOMPRAS_ORDENES_COMPRA
      Dim ds As New DataSetCOMPRAS_ORDENES_COMPRA
      Dim it = ds.COMPRAS_ORDENES_COMPRA_ITEMS.NewCOMPRAS_ORDENES_COMPRA_ITEMSRow
      it.RENGLON = 1 : it.TIPO_CONCEPTO = mTiposGeneral.TiposConceptoCompraENUM.ItemVenta : it.CODIGO = "Y1"
      it.DESCRIPCION = "BOLSA 50 KG" : it.DETALLE = "" : it.UNIDAD_MEDIDA = "BOLSA" : it.CANTIDAD = 10D
      it.CANTIDAD_REMITIDO = 0D : it.TIPO_RENGLON = 1
      ds.COMPRAS_ORDENES_COMPRA_ITEMS.AddCOMPRAS_ORDENES_COMPRA_ITEMSRow(it)
      For Each destino In {New Object() {2, 6D}, New Object() {5, 4D}}
         Dim d = ds.COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.NewCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow
         d.CODIGO = "Y1" : d.REGISTRO_CENTRO_COSTO = destino(0) : d.CANTIDAD = destino(1)
         d.RENGLON = CShort(ds.COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.Count + 1) : d.RENGLON_ITEM = 1
         ds.COMPRAS_ORDENES_COMPRA_ITEMS_DESTINOS.AddCOMPRAS_ORDENES_COMPRA_ITEMS_DESTINOSRow(d)
      Next
      Return ds
   End Function

End Module
