Imports TelvoRo
Imports Xunit

''' <summary>
''' Internal tickets through TelvoRo: material weighed out of one warehouse and into another.
''' </summary>
Public Class TiquesBasculaInternosTests

   ''' <summary>
   ''' Weighs 1500 kg of YV1 out of warehouse 1 into warehouse 2, annuls that ticket, then records
   ''' one without a number, checking the stock after each step.
   ''' </summary>
   <Fact>
   Public Sub Un_tique_interno_mueve_el_stock_de_un_almacen_a_otro()
      BaseDatos.Completa("ELVEDOR_TEST_TIQUES_INTERNOS")
      mDB.REGISTRO_CUIT = 1
      ' The warehouses and YV1's place in both go in a transaction of their own, ahead of the
      ' ticket whose stock entries name them.
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_ALMACENES.INSERT(trs, 1, "SECADERO")
                                 oTABLA_ALMACENES.INSERT(trs, 2, "MOLINO")
                                 MaestrosTests.MateriaPrima(trs, "YV1", 85D, #3/1/2023#)
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 1, -1, -1, #1/1/2023#, Nothing)
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 2, -1, -1, #1/1/2023#, Nothing)
                              End Sub)

      Dim registro As Integer
      ' Gross 16500 less tare 15000 gives the net 1500, passed as the fourth weight; procedencia
      ' Almacen 1 is the origin and destino Almacen 2 the target. The REGISTRO returned is kept
      ' for the annulment.
      BaseDatos.EnTransaccion(Sub(trs) registro = oTIQUES_BASCULA_INTERNOS.INSERT(trs, Date.Today, 1, 1, "YV1", Module2.TiposDestinoTiqueBasculaENUM.Almacen, 2, "MOLINO", "YV1",
                                                                                   16500D, 15000D, 0D, 1500D, Date.Now, Date.Now, "PEREZ", "AB123CD", "", "", "",
                                                                                   Module2.TiposProcedenciaTiqueBasculaENUM.Almacen, 1, "SECADERO", "", 7, 0))
      ' Warehouse 1 held no YV1, so taking out the net leaves it at 0 - 1500 = -1500, while
      ' warehouse 2 gains the same 1500.
      Assert.Equal(-1500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal(1500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 2, ""))

      ' The annulment finds the ticket by the REGISTRO that INSERT returned and takes the reason
      ' text.
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA_INTERNOS.UPDATE_ANULAR(trs, registro, "ANULADO"))
      Assert.True(oTIQUES_BASCULA_INTERNOS.SELECT_ANULADO(registro))
      ' The annulled ticket's stock no longer counts: warehouse 2 goes back from 1500 to 0.
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 2, ""))

      ' A ticket recorded without a number moves the stock too.
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA_INTERNOS.INSERT(trs, Date.Today, 1, Integer.MinValue, "YV1", Module2.TiposDestinoTiqueBasculaENUM.Almacen, 2, "MOLINO", "YV1",
                                                                      16500D, 16000D, 0D, 500D, Date.Now, Date.Now, "PEREZ", "AB123CD", "", "", "",
                                                                      Module2.TiposProcedenciaTiqueBasculaENUM.Almacen, 1, "SECADERO", "", 7, 0))
      ' Integer.MinValue goes as the ticket number; starting from 0 after the annulment, warehouse
      ' 2 gets 16500 - 16000 = 500.
      Assert.Equal(500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 2, ""))
   End Sub

   ''' <summary>
   ''' A ticket changed as Tiques internos > Modificar hands it on after the licence check: from supplier 7 to client 25,
   ''' product YV2 (stock of supplier 7), final weight 6700 and net 8500, lot L-2, in one transaction; it then moves no stock.
   ''' It keeps its own first weighing, though a purchase ticket with its REGISTRO closes another, and deleting it frees only its own.
   ''' </summary>
   <Fact>
   Public Sub Un_tique_interno_modificado_de_proveedor_a_cliente_no_mueve_stock()
      TiquesInternosTests.Preparar("ELVEDOR_TEST_TIQUES_INTERNOS_MODIFICAR")
      Dim inicial, otra, compra As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Two open first weighings of YV1: inicial (15200, PEREZ, R-1)
                                 ' for the internal ticket, and otra (15500, GOMEZ, R-2) for the
                                 ' purchase that closes it with net 9800.
                                 inicial = oTIQUES_BASCULA_INICIAL.INSERT(trs, Date.Today, 1, "YV1", 15200D, Date.Now, "PEREZ", "AB123CD", "", "R-1", "")
                                 otra = oTIQUES_BASCULA_INICIAL.INSERT(trs, Date.Today, 1, "YV1", 15500D, Date.Now, "GOMEZ", "AC456EF", "", "R-2", "")
                                 compra = TiquesBasculaComprasTests.Compra(trs, 0, otra, 9800D)
                              End Sub)
      Dim registro = TiquesInternosTests.Tique(Date.Today, 1, inicial:=inicial)
      ' The internal ticket and the purchase ticket come out with the same REGISTRO, each in its
      ' own table; the later checks show that the internal ticket's link follows its own first
      ' weighing and not the one this purchase closed.
      Assert.Equal(compra, registro)
      ' Before the change, warehouse 2 holds 9500 of YV1.
      Assert.Equal(9500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 2, ""))

      ' Read before the update and passed back as its last argument, so the change keeps the
      ' ticket tied to inicial.
      Dim padre = oTIQUES_BASCULA_INTERNOS.SELECT_REGISTRO_TIQUE_BASCULA_INICIAL(registro)
      ' 15200 less the final 6700 gives the net 8500; the destination becomes client 25 and the
      ' origin supplier 7, so neither end is a warehouse.
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA_INTERNOS.UPDATE(trs, registro, Date.Today, 1, 1, "YV2", Module2.TiposDestinoTiqueBasculaENUM.Cliente, 25, "ALMACEN SUR", "YV2",
                                                                      15200D, 6700D, 0D, 8500D, Date.Today, Date.Today, "PEREZ", "AB123CD", "", "R-1", "L-2", 7,
                                                                      Module2.TiposProcedenciaTiqueBasculaENUM.Proveedor, 7, "ROMERO HUGO", "", padre))
      Dim columna = Function(c As String) Estacion.Columna("TIQUES_BASCULA_INTERNOS", registro, c)
      ' CObj on the first element makes the literal an Object() array, so the strings, integers
      ' and decimals are compared one by one with the converted column values; both enum types are
      ' expected to be stored as 1.
      Assert.Equal({CObj("YV2"), 1, 7, 1, 25, "ALMACEN SUR", 6700D, 8500D, "L-2", 7},
                   {columna("CODIGO_MATERIA_PRIMA"), CInt(columna("TIPO_PROCEDENCIA")), CInt(columna("NUMERO_PROCEDENCIA")), CInt(columna("TIPO_DESTINO")), CInt(columna("NUMERO_DESTINO")),
                    columna("NOMBRE_DESTINO"), CDec(columna("PESO_FINAL")), CDec(columna("PESO_NETO")), columna("NUMERO_LOTE"), CInt(columna("NUMERO_PROVEEDOR"))})
      ' Warehouse 1 keeps 9800 and warehouse 2 drops from 9500 to 0: once neither end is a
      ' warehouse, the ticket moves nothing between warehouses.
      Assert.Equal(9800D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 2, ""))
      Assert.Equal(inicial, CInt(columna("REGISTRO_TIQUE_BASCULA_INICIAL")))

      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA_INTERNOS.DELETE(trs, registro))
      ' Deleting the internal ticket sets only inicial's final-ticket type back to Nulo; otra,
      ' closed by the purchase with the same REGISTRO, stays Compra.
      Assert.Equal({CInt(Module2.TiposTiqueBasculaFinalENUM.Nulo), CInt(Module2.TiposTiqueBasculaFinalENUM.Compra)},
                   {TiquesBasculaComprasTests.TipoTiqueFinal(inicial), TiquesBasculaComprasTests.TipoTiqueFinal(otra)})
   End Sub

End Class
