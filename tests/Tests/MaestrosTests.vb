Imports System.Data.SqlClient
Imports TelvoRo
Imports Xunit

''' <summary>
''' The master data the weighing forms look up through TelvoRo: the company, farms, crews,
''' warehouses, and a raw material with its prices, warehouses, suppliers and crews.
''' </summary>
Public Class MaestrosTests

   <Fact>
   Public Sub Empresa_chacra_cuadrillero_y_almacen_se_buscan_como_en_los_formularios()
      ' The test creates only the tables it looks up, in two transactions, and checks each group
      ' after it is written.
      BaseDatos.Nueva("ELVEDOR_TEST_MAESTROS")
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_CUITS.CREATE(trs)
                                 ' Only the name, the CUIT, the locality and the operator number
                                 ' OP-77 carry values; the other text fields are blank.
                                 oTABLA_CUITS.INSERT(trs, "YERBATERA SA", mTiposGeneral.TiposCondicionIvaEmpresasENUM.ResponsableInscripto, mTiposGeneral.TiposRegimenIngresosBrutosENUM.Local, "30711111114", "", "", Date.Today, "", "", "", "", "", "", "", "", "", "", "OBERA", "3360", 14, mTiposGeneral.TiposPersonaEnum.Juridica, "", "", "", "", "", "OP-77", "", "")
                              End Sub)
      ' mDB.REGISTRO_CUIT is shared state that other tests also set, so it is taken by CUIT here
      ' before the SELECTs that are given it.
      mDB.REGISTRO_CUIT = oTABLA_CUITS.SELECT_REGISTRO_CUIT("30711111114")
      Assert.Equal("YERBATERA SA", oTABLA_CUITS.SELECT_NOMBRE(mDB.REGISTRO_CUIT))
      ' No argument of the INSERT above is 2, so the two copies come from the table itself, not
      ' from this call.
      Assert.Equal(2, oTABLA_CUITS.SELECT_COPIAS_TIQUES_BASCULA(mDB.REGISTRO_CUIT))
      Assert.Equal("OP-77", oTABLA_CUITS.SELECT_NUMERO_OPERADOR_INYM(mDB.REGISTRO_CUIT))

      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_CHACRAS.CREATE(trs)
                                 oTABLA_CUADRILLEROS.CREATE(trs)
                                 oTABLA_ALMACENES.CREATE(trs)
                                 oTABLA_CHACRAS.INSERT(trs, 4, "LOTE NORTE")
                                 oTABLA_CUADRILLEROS.INSERT(trs, 9, "GOMEZ JUAN", "20222222223", "", "", "", 14, "", "")
                                 oTABLA_ALMACENES.INSERT(trs, 1, "SECADERO")
                              End Sub)
      Assert.True(oTABLA_CHACRAS.EXISTE(4))
      Assert.Equal("LOTE NORTE", oTABLA_CHACRAS.SELECT_NOMBRE(4))
      Assert.True(oTABLA_CUADRILLEROS.EXISTE(9))
      ' Crew leader 10 was never inserted, which shows that EXISTE does not answer True for any
      ' key.
      Assert.False(oTABLA_CUADRILLEROS.EXISTE(10))
      Assert.Equal("GOMEZ JUAN", oTABLA_CUADRILLEROS.SELECT_NOMBRE(9))
      Assert.True(oTABLA_ALMACENES.EXISTE(1))
      Assert.Equal("SECADERO", oTABLA_ALMACENES.SELECT_DESCRIPCION(1))
   End Sub

   <Fact>
   Public Sub Una_materia_prima_da_sus_precios_almacenes_proveedores_y_cuadrilleros()
      BaseDatos.Nueva("ELVEDOR_TEST_ITEMS")
      ' This database has no company table, so REGISTRO_CUIT is set to 1 directly rather than
      ' looked up.
      mDB.REGISTRO_CUIT = 1
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_ITEMS_VENTA.CREATE(trs)
                                 oTABLA_ITEMS_VENTA_ALMACENES.CREATE(trs)
                                 oTABLA_ITEMS_VENTA_PROVEEDORES.CREATE(trs)
                                 oTABLA_ITEMS_VENTA_CUADRILLEROS.CREATE(trs)
                                 MateriaPrima(trs, "YV1", 85D, #3/1/2023#)
                                 ' Only the existence of this warehouse row is checked below; its
                                 ' other arguments go in as given.
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 1, -1, -1, #1/1/2023#, Nothing)
                                 oTABLA_ITEMS_VENTA_PROVEEDORES.INSERT(trs, "YV1", 7, 92D, #3/10/2023#)
                                 oTABLA_ITEMS_VENTA_CUADRILLEROS.INSERT(trs, "YV1", 7, 9, 12.5D, #3/5/2023#, #6/30/2023#)
                              End Sub)
      Assert.True(oTABLA_ITEMS_VENTA.EXISTE("YV1"))
      Assert.Equal("YERBA VERDE", oTABLA_ITEMS_VENTA.SELECT_DESCRIPCION("YV1", Nothing))
      Assert.Equal(85D, oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA("YV1", Nothing))
      Assert.Equal(#3/1/2023#, oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO("YV1", Nothing))
      ' MateriaPrima passes NORMAL as the settlement type, and it comes back unchanged.
      Assert.Equal(Module2.TiposLiquidacionMateriaPrimaENUM.NORMAL, oTABLA_ITEMS_VENTA.SELECT_TIPO_LIQUIDACION("YV1"))
      Assert.True(oTABLA_ITEMS_VENTA.SELECT_MANTENER_CTACTE_CUADRILLERO("YV1"))
      ' Stock by lot is off as MateriaPrima records it; PesajeTests turns it on with a direct
      ' UPDATE.
      Assert.False(oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_LOTE("YV1"))
      Assert.True(oTABLA_ITEMS_VENTA_ALMACENES.EXISTE("YV1"))
      Assert.True(oTABLA_ITEMS_VENTA_PROVEEDORES.EXISTE("YV1", 7))
      ' Supplier 8 is absent, so the lookup is keyed by item and supplier together, not by the
      ' item alone.
      Assert.False(oTABLA_ITEMS_VENTA_PROVEEDORES.EXISTE("YV1", 8))
      Assert.Equal(92D, oTABLA_ITEMS_VENTA_PROVEEDORES.SELECT_PRECIO("YV1", 7))
      Assert.True(oTABLA_ITEMS_VENTA_CUADRILLEROS.EXISTE("YV1", 7, 9))
      ' The crew cost is keyed by item, supplier 7 and crew leader 9 at once; 12.5 and the end
      ' date of 30/06/2023 come back as they were inserted.
      Assert.Equal(12.5D, oTABLA_ITEMS_VENTA_CUADRILLEROS.SELECT_COSTO("YV1", 7, 9))
      Assert.Equal(#6/30/2023#, oTABLA_ITEMS_VENTA_CUADRILLEROS.SELECT_FECHA_VENCE_COSTO("YV1", 7, 9))
   End Sub

   ''' <summary>
   ''' A raw material kept in stock by supplier and settled by purchase settlement, as the item form
   ''' records one.
   ''' </summary>
   Friend Shared Sub MateriaPrima(trs As SqlTransaction, codigo As String, precio_compra As Decimal, fecha_costo As Date)
      ' The price is passed twice, as the purchase price and as the cost beside fecha_costo, which
      ' SELECT_PRECIO_COMPRA and SELECT_FECHA_COSTO read back (85 and 01/03/2023). The NORMAL
      ' settlement type is what SELECT_TIPO_LIQUIDACION returns.
      oTABLA_ITEMS_VENTA.INSERT(trs, codigo, "YERBA VERDE", "", "", "", "", 0, -32768, "KG", "KG", 1D, Integer.MinValue, -32768,
                                mTiposGeneral.TiposPorcentajeIvaENUM.P105, mTiposGeneral.TiposPorcentajeIvaENUM.P105, 1, False, True, "",
                                1, precio_compra, mTiposGeneral.TiposActualizacionPrecioCompraENUM.Interactivo, 0D, precio_compra, fecha_costo,
                                0D, 0D, 0D, 0D, 1, Integer.MinValue, False, False, False, False, False, True,
                                Module2.TiposLiquidacionMateriaPrimaENUM.NORMAL, True, 0D, 0D, False, False, "", False, Nothing)
   End Sub

End Class
