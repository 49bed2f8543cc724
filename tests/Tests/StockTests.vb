Imports System.Data.SqlClient
Imports TelvoRo
Imports Xunit

''' <summary>
''' Stock through TelvoRo: a stock transaction posts its entry and lines, a change replaces them,
''' and deleting it takes entry, transaction and count adjustment away.
''' </summary>
Public Class StockTests

   <Fact>
   Public Sub Una_transaccion_de_stock_con_su_ajuste_se_graba_cambia_y_borra()
      BaseDatos.Nueva("ELVEDOR_TEST_STOCK")
      ' The stock calls below take no company argument, so the company is set in mDB before any
      ' table is created or any row is written.
      mDB.REGISTRO_CUIT = 1
      ' All five tables are created in one transaction before the first write, and every later
      ' transaction in the test relies on them.
      BaseDatos.EnTransaccion(Sub(trs)
                                 oGT_META_DATOS.CREATE(trs, 0)
                                 oASIENTOS_STOCK.CREATE(trs)
                                 oASIENTOS_STOCK_ITEMS.CREATE(trs)
                                 oTRANSACCIONES_STOCK.CREATE(trs)
                                 oTRANSACCIONES_STOCK_AJUSTES.CREATE(trs)
                              End Sub)

      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' EnTransaccion takes a Sub, so registro comes out through the
                                 ' captured local, and every later call keys on it. Lineas(120)
                                 ' gives one line with 120 in and 0 out.
                                 registro = oTRANSACCIONES_STOCK.INSERT(trs, "AJUSTE", Date.Today, "", Integer.MinValue, Integer.MinValue, Integer.MinValue, Integer.MinValue, 99, "", "", "RECUENTO", Lineas(120D))
                                 ' The adjustment hangs on the same registro and is written in the
                                 ' same transaction as the stock transaction. Its third argument,
                                 ' 120, is the value SELECT_STOCK_FISICO returns below.
                                 oTRANSACCIONES_STOCK_AJUSTES.INSERT(trs, registro, Date.Today, 120D, 100D, 0, 0, 0, 100D, 0, 0, 0, 0)
                              End Sub)
      Assert.Equal(120D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal(120D, oTRANSACCIONES_STOCK_AJUSTES.SELECT_STOCK_FISICO(registro))

      ' Lineas(-30) gives 0 in and 30 out. The stock then reads -30, not 90, so the update
      ' replaces the old line instead of adding to it.
      BaseDatos.EnTransaccion(Sub(trs) oTRANSACCIONES_STOCK.UPDATE(trs, registro, "AJUSTE", Date.Today, "", Integer.MinValue, Integer.MinValue, Integer.MinValue, Integer.MinValue, 99, "", "", "RECUENTO", Lineas(-30D)))
      Assert.Equal(-30D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      ' The entry is found by movement type, local 0 and the transaction's registro, and it is
      ' still there after the change.
      Assert.True(oASIENTOS_STOCK.EXISTE(mTiposGeneral.TiposMovimientosStockENUM.TransaccionStock, 0, registro))

      ' Only the transaction is deleted. The checks below show that its entry and its adjustment
      ' go with it, which leaves a stock of 0.
      BaseDatos.EnTransaccion(Sub(trs) oTRANSACCIONES_STOCK.DELETE(trs, registro))
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.False(oASIENTOS_STOCK.EXISTE(mTiposGeneral.TiposMovimientosStockENUM.TransaccionStock, 0, registro))
      Assert.False(oTRANSACCIONES_STOCK_AJUSTES.EXISTE(registro))
   End Sub

   ''' <summary>
   ''' One line of item YV1 in warehouse 1, an entry for a positive quantity and an exit for a
   ''' negative one, as the stock forms fill the DataSet (TIPO_ITEM_STOCK left to its default).
   ''' </summary>
   Private Shared Function Lineas(cantidad As Decimal) As DataSetASIENTOS_STOCK
      Dim ds As New DataSetASIENTOS_STOCK
      Dim fila = ds.ASIENTOS_STOCK_ITEMS.NewASIENTOS_STOCK_ITEMSRow
      fila.RENGLON = 1
      fila.CODIGO = "YV1"
      fila.DESCRIPCION = "YERBA VERDE"
      fila.UNIDAD_MEDIDA = "KG"
      fila.NUMERO_ALMACEN = 1
      fila.NUMERO_LOTE = ""
      fila.NUMERO_PROVEEDOR = Integer.MinValue
      ' Splits the signed quantity: 120 gives 120 in and 0 out, -30 gives 0 in and 30 out, and 0
      ' gives zero on both sides.
      fila.CANTIDAD_INGRESO = Math.Max(cantidad, 0)
      fila.CANTIDAD_EGRESO = Math.Max(-cantidad, 0)
      fila.PRECIO_COMPRA = 0
      fila.FECHA_PRECIO_COMPRA = Date.MinValue
      fila.OBSERVACIONES = ""
      ds.ASIENTOS_STOCK_ITEMS.AddASIENTOS_STOCK_ITEMSRow(fila)
      Return ds
   End Function

   <Fact>
   Public Sub El_saldo_por_almacen_a_una_fecha_no_mezcla_asientos_de_locales_con_el_mismo_registro()
      BaseDatos.Nueva("ELVEDOR_TEST_STOCK_LOCALES")
      mDB.REGISTRO_CUIT = 1
      BaseDatos.EnTransaccion(Sub(trs)
                                 oGT_META_DATOS.CREATE(trs, 0)
                                 oASIENTOS_STOCK.CREATE(trs)
                                 oASIENTOS_STOCK_ITEMS.CREATE(trs)
                              End Sub)
      ' P_NUMERO_LOCAL is shared state in mDB. The Finally puts it back to 0 even if an insert
      ' throws, so later tests start from local 0.
      Try
         mDB.P_NUMERO_LOCAL = 0
         ' Both entries use registro 1 and differ only by local: 100 in under local 0 and 50 in
         ' under local 1.
         BaseDatos.EnTransaccion(Sub(trs) oASIENTOS_STOCK.INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.TransaccionStock, 1, Date.Today, "AJUSTE", "", Integer.MinValue, Integer.MinValue, Integer.MinValue, Integer.MinValue, 99, "", "", Integer.MinValue, "LOCAL 0", Short.MinValue, Integer.MinValue, Lineas(100D)))
         mDB.P_NUMERO_LOCAL = 1
         BaseDatos.EnTransaccion(Sub(trs) oASIENTOS_STOCK.INSERT(trs, mTiposGeneral.TiposMovimientosStockENUM.TransaccionStock, 1, Date.Today, "AJUSTE", "", Integer.MinValue, Integer.MinValue, Integer.MinValue, Integer.MinValue, 99, "", "", Integer.MinValue, "LOCAL 1", Short.MinValue, Integer.MinValue, Lineas(50D)))
      Finally
         mDB.P_NUMERO_LOCAL = 0
      End Try

      ' 150 is 100 + 50, with each line counted once. If items were matched to entries by registro
      ' alone, each line would pair with both entries and the total would be 300.
      Assert.Equal(150D, oASIENTOS_STOCK.SELECT_ITEMS_SALDO_FECHA_POR_ALMACEN("YV1", 1, Date.Today))
   End Sub

End Class
