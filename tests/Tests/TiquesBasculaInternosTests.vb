Imports TelvoRo
Imports Xunit

''' <summary>
''' Internal tickets through TelvoRo: material weighed out of one warehouse and into another.
''' </summary>
Public Class TiquesBasculaInternosTests

   <Fact>
   Public Sub Un_tique_interno_mueve_el_stock_de_un_almacen_a_otro()
      BaseDatos.Nueva("ELVEDOR_TEST_TIQUES_INTERNOS")
      mDB.REGISTRO_CUIT = 1
      BaseDatos.EnTransaccion(Sub(trs)
                                 oGT_META_DATOS.CREATE(trs, 0)
                                 oASIENTOS_STOCK.CREATE(trs)
                                 oASIENTOS_STOCK_ITEMS.CREATE(trs)
                                 oTABLA_ALMACENES.CREATE(trs)
                                 oTABLA_ITEMS_VENTA.CREATE(trs)
                                 oTABLA_ITEMS_VENTA_ALMACENES.CREATE(trs)
                                 oTIQUES_BASCULA_INTERNOS.CREATE(trs)
                                 oTABLA_ALMACENES.INSERT(trs, 1, "SECADERO")
                                 oTABLA_ALMACENES.INSERT(trs, 2, "MOLINO")
                                 MaestrosTests.MateriaPrima(trs, "YV1", 85D, #3/1/2023#)
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 1, -1, -1, #1/1/2023#, Nothing)
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 2, -1, -1, #1/1/2023#, Nothing)
                              End Sub)

      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oTIQUES_BASCULA_INTERNOS.INSERT(trs, Date.Today, 1, 1, "YV1", Module2.TiposDestinoTiqueBasculaENUM.Almacen, 2, "MOLINO", "YV1",
                                                                                   16500D, 15000D, 0D, 1500D, Date.Now, Date.Now, "PEREZ", "AB123CD", "", "", "",
                                                                                   Module2.TiposProcedenciaTiqueBasculaENUM.Almacen, 1, "SECADERO", "", 7, 0))
      Assert.Equal(-1500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal(1500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 2, ""))

      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA_INTERNOS.UPDATE_ANULAR(trs, registro, "ANULADO"))
      Assert.True(oTIQUES_BASCULA_INTERNOS.SELECT_ANULADO(registro))
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 2, ""))
   End Sub

End Class
