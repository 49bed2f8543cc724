Imports TelvoRo
Imports Xunit

''' <summary>
''' Production reports, waste reports and provisions with their stock entries, through TelvoRo's
''' classes on a database built by the routine.
''' </summary>
Public Class ProduccionStockTests

   ''' <summary>
   ''' The report adds the CANTIDAD of each ITEMS row to stock and subtracts the CANTIDAD of each
   ''' MATERIA_PRIMA row. Deleting the report takes both entries back out.
   ''' </summary>
   <Fact>
   Public Sub Un_informe_de_produccion_ingresa_lo_producido_y_egresa_la_materia_prima()
      ' Each test passes its own database name, so stock starts at zero and the expected balances
      ' are exactly the quantities entered here.
      Almacenes("ELVEDOR_TEST_INFORMES_PRODUCCION")
      Dim ds As New DataSetPRODUCCION_INFORMES_PRODUCCION
      Dim item = ds.ITEMS.NewITEMSRow
      item.CODIGO = "P1" : item.DESCRIPCION = "PRODUCTO" : item.UNIDAD_MEDIDA = "KG" : item.CANTIDAD = 10D : item.NUMERO_ALMACEN = 1 : item.NUMERO_LOTE = ""
      ds.ITEMS.AddITEMSRow(item)
      Dim mp = ds.MATERIA_PRIMA.NewMATERIA_PRIMARow
      ' CODIGO "P1" ties this raw material row to the produced item above, and
      ' CODIGO_MATERIA_PRIMA is the code whose stock is drawn down, 25 KG for the 10 KG produced.
      mp.CODIGO = "P1" : mp.CODIGO_MATERIA_PRIMA = "MP1" : mp.DESCRIPCION = "YERBA VERDE" : mp.UNIDAD_MEDIDA = "KG" : mp.CANTIDAD = 25D : mp.NUMERO_ALMACEN = 1 : mp.NUMERO_LOTE = "" : mp.NUMERO_PROVEEDOR = 7
      ds.MATERIA_PRIMA.AddMATERIA_PRIMARow(mp)

      Dim registro As Integer
      ' The lambda stores the number INSERT returns in registro so that the DELETE below, run in a
      ' second transaction, can name the same report.
      BaseDatos.EnTransaccion(Sub(trs) registro = oPRODUCCION_INFORMES_PRODUCCION.INSERT(trs, Date.Today, 1, 15, "", ds))
      Assert.Equal(10D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("P1", 1, ""))
      ' No MP1 was in stock beforehand, so drawing 25 leaves -25. The report is saved even when
      ' the raw material falls short.
      Assert.Equal(-25D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("MP1", 1, ""))

      ' If DELETE left either entry behind, P1 would stay at 10 or MP1 at -25 instead of both
      ' returning to 0.
      BaseDatos.EnTransaccion(Sub(trs) oPRODUCCION_INFORMES_PRODUCCION.DELETE(trs, registro))
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("P1", 1, ""))
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("MP1", 1, ""))
   End Sub

   ''' <summary>
   ''' A waste report only takes stock out: its 3 KG of MP1 leave warehouse 1 and nothing enters
   ''' anywhere.
   ''' </summary>
   <Fact>
   Public Sub Un_informe_de_desperdicios_egresa_sus_items_del_stock()
      Almacenes("ELVEDOR_TEST_DESPERDICIOS")
      Dim ds As New DataSetPRODUCCION_INFORMES_DESPERDICIOS
      Dim item = ds.ITEMS.NewITEMSRow
      item.CODIGO = "MP1" : item.DESCRIPCION = "YERBA VERDE" : item.UNIDAD_MEDIDA = "KG" : item.CANTIDAD = 3D : item.NUMERO_ALMACEN = 1 : item.NUMERO_LOTE = "" : item.NUMERO_PROVEEDOR = Integer.MinValue
      ds.ITEMS.AddITEMSRow(item)

      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oPRODUCCION_INFORMES_DESPERDICIOS.INSERT(trs, Date.Today, 1, 4, "", ds))
      Assert.Equal(-3D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("MP1", 1, ""))
      ' The stock entry is found by movement type InformeDesperdicios together with the report
      ' number that INSERT returned.
      Assert.True(oASIENTOS_STOCK.EXISTE(mTiposGeneral.TiposMovimientosStockENUM.InformeDesperdicios, 0, registro))
   End Sub

   <Fact>
   Public Sub Una_provision_interna_pasa_sus_items_de_un_almacen_a_otro()
      Almacenes("ELVEDOR_TEST_PROVISIONES_INTERNAS")
      Dim ds As New DataSetPROVISIONES_INTERNAS
      Dim item = ds.ITEMS.NewITEMSRow
      item.RENGLON = 1 : item.CODIGO = "MP1" : item.DESCRIPCION = "YERBA VERDE" : item.UNIDAD_MEDIDA = "KG" : item.NUMERO_LOTE = "" : item.NUMERO_PROVEEDOR = 0
      item.CANTIDAD = 4D : item.PRECIO_NETO_COMPRA = 85D : item.FECHA_PRECIO_COMPRA = #3/1/2023# : item.BULTO = False
      ds.ITEMS.AddITEMSRow(item)

      ' The 1 after the empty string drives the outflow from warehouse 1, and the 2 after Almacen
      ' is the warehouse that receives. The later test that swaps that 1 for Short.MinValue moves
      ' nothing out of warehouse 1.
      BaseDatos.EnTransaccion(Sub(trs) oPROVISIONES_INTERNAS.INSERT(trs, mTiposGeneral.TiposFormaEmisionProvisionInternaENUM.Manual, Date.Today, 1, 9,
                                                                    mTiposGeneral.TiposDestinoProvisionInternaENUM.Almacen, 2, "DEPOSITO", "", 1, 0, Short.MinValue, False, ds))
      ' 4 KG move from warehouse 1 to warehouse 2, so the two balances are -4 and +4 and the total
      ' across both stays 0.
      Assert.Equal(-4D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("MP1", 1, ""))
      Assert.Equal(4D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("MP1", 2, ""))
   End Sub

   ''' <summary>
   ''' A provision to a vehicle takes its items out of warehouse 1 and records, per vehicle and
   ''' code, the kilometre readings and the quantity given.
   ''' </summary>
   <Fact>
   Public Sub Una_provision_de_rodados_egresa_sus_items_y_registra_los_del_rodado()
      Almacenes("ELVEDOR_TEST_PROVISIONES_RODADOS")
      Dim ds As New DataSetPROVISIONES_RODADOS
      Dim item = ds.ITEMS.NewITEMSRow
      item.RENGLON = 1 : item.CODIGO = "MP1" : item.DESCRIPCION = "YERBA VERDE" : item.UNIDAD_MEDIDA = "KG" : item.CANTIDAD = 2D
      item.CANTIDAD_ANTERIOR = Decimal.MinValue : item.KM_ANTERIOR = Decimal.MinValue : item.PRECIO_NETO_COMPRA = 85D : item.FECHA_PRECIO_COMPRA = #3/1/2023# : item.BULTO = False
      ds.ITEMS.AddITEMSRow(item)

      ' provision closes over the same ds and item, so each call saves a new provision carrying
      ' whatever CANTIDAD the row holds at that moment. Only the vehicle and its kilometre reading
      ' change between calls.
      Dim provision = Sub(rodado As Short, km As Decimal) BaseDatos.EnTransaccion(Sub(trs) oPROVISIONES_RODADOS.INSERT(trs, mTiposGeneral.TiposFormaEmisionProvisionRodadosENUM.Manual, Date.Today, 1, 3,
                                                                   mTiposGeneral.TiposProveedorProvisionRodadosENUM.AlmacenInterno, rodado, "AB123CD", "CAMION", km, 1, 0, Short.MinValue, "", ds))
      provision(5, 120000D)
      Assert.Equal(-2D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("MP1", 1, ""))
      ' After the first provision, vehicle 5 already has a row for MP1 in the vehicle items table.
      Assert.True(oTABLA_RODADOS_ITEMS.EXISTE(5, "MP1"))
      ' Vehicle 5's readings of MP1 stay its own when vehicle 6 takes it last.
      item.CANTIDAD = 3D
      provision(5, 121000D)
      item.CANTIDAD = 4D
      provision(6, 50000D)
      ' Trace: vehicle 5 gets 2 at 120000, then 3 at 121000, and vehicle 6 gets 4 at 50000.
      ' Vehicle 5 must still show 121000 as current, 120000 as the reading before, and 3 as its
      ' quantity, none of them vehicle 6's 50000 or 4.
      Assert.Equal({121000D, 120000D, 3D}, {oTABLA_RODADOS_ITEMS.SELECT_KM_ACTUAL(5, "MP1"), oTABLA_RODADOS_ITEMS.SELECT_KM_ACTUAL_PENULTIMO_REGISTRO(5, "MP1"), oTABLA_RODADOS_ITEMS.SELECT_CANTIDAD(5, "MP1")})
   End Sub

   ''' <summary>
   ''' A new database with company 1, a raw material MP1 and a product P1, both kept in stock in
   ''' warehouses 1 and 2.
   ''' </summary>
   Private Shared Sub Almacenes(nombre As String)
      ' Completa builds the database under the given name. REGISTRO_CUIT is set before the inserts
      ' so that the rows made here and the tests' later reads all belong to company 1.
      BaseDatos.Completa(nombre)
      mDB.REGISTRO_CUIT = 1
      BaseDatos.EnTransaccion(Sub(trs)
                                 For Each codigo In {"MP1", "P1"}
                                    MaestrosTests.MateriaPrima(trs, codigo, 85D, #3/1/2023#)
                                    ' Both codes are registered in warehouses 1 and 2, the only
                                    ' warehouses the tests move stock through.
                                    oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, codigo, 1, -1, -1, #1/1/2023#, Nothing)
                                    oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, codigo, 2, -1, -1, #1/1/2023#, Nothing)
                                 Next
                              End Sub)
   End Sub

   ''' <summary>
   ''' With Short.MinValue in place of the source warehouse, the provision is still saved but takes
   ''' nothing out of warehouse 1.
   ''' </summary>
   <Fact>
   Public Sub Una_provision_interna_sin_almacen_de_origen_se_graba()
      Almacenes("ELVEDOR_TEST_PROVISIONES_INTERNAS_SIN_ALMACEN")
      Dim ds As New DataSetPROVISIONES_INTERNAS
      Dim item = ds.ITEMS.NewITEMSRow
      item.RENGLON = 1 : item.CODIGO = "MP1" : item.DESCRIPCION = "YERBA VERDE" : item.UNIDAD_MEDIDA = "KG" : item.NUMERO_LOTE = "" : item.NUMERO_PROVEEDOR = 0
      item.CANTIDAD = 4D : item.PRECIO_NETO_COMPRA = 85D : item.FECHA_PRECIO_COMPRA = #3/1/2023# : item.BULTO = False
      ds.ITEMS.AddITEMSRow(item)

      BaseDatos.EnTransaccion(Sub(trs) oPROVISIONES_INTERNAS.INSERT(trs, mTiposGeneral.TiposFormaEmisionProvisionInternaENUM.Manual, Date.Today, 1, 10,
                                                                    mTiposGeneral.TiposDestinoProvisionInternaENUM.Almacen, 2, "DEPOSITO", "", Short.MinValue, 0, Short.MinValue, False, ds))
      ' Looking up 1 and number 10 finds registro 1, the first provision saved in this new
      ' database.
      Assert.Equal(1, oPROVISIONES_INTERNAS.SELECT_REGISTRO(1, 10))
      ' Warehouse 1 stays at 0, where the earlier test with source 1 went to -4.
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("MP1", 1, ""))
   End Sub

   ''' <summary>
   ''' Updating a vehicle provision with Decimal.MinValue as the kilometre reading stores NULL in
   ''' KM_ACTUAL, and the update replaces the stock entries rather than adding to them.
   ''' </summary>
   <Fact>
   Public Sub Una_provision_de_rodados_modificada_sin_kilometraje_lo_deja_vacio()
      Almacenes("ELVEDOR_TEST_PROVISIONES_RODADOS_SIN_KM")
      Dim ds As New DataSetPROVISIONES_RODADOS
      Dim item = ds.ITEMS.NewITEMSRow
      item.RENGLON = 1 : item.CODIGO = "MP1" : item.DESCRIPCION = "YERBA VERDE" : item.UNIDAD_MEDIDA = "KG" : item.CANTIDAD = 2D
      item.CANTIDAD_ANTERIOR = Decimal.MinValue : item.KM_ANTERIOR = Decimal.MinValue : item.PRECIO_NETO_COMPRA = 85D : item.FECHA_PRECIO_COMPRA = #3/1/2023# : item.BULTO = False
      ds.ITEMS.AddITEMSRow(item)

      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oPROVISIONES_RODADOS.INSERT(trs, mTiposGeneral.TiposFormaEmisionProvisionRodadosENUM.Manual, Date.Today, 1, 3,
                                                                   mTiposGeneral.TiposProveedorProvisionRodadosENUM.AlmacenInterno, 5, "AB123CD", "CAMION", 120000D, 1, 0, Short.MinValue, "", ds))
      BaseDatos.EnTransaccion(Sub(trs) oPROVISIONES_RODADOS.UPDATE(trs, registro, mTiposGeneral.TiposFormaEmisionProvisionRodadosENUM.Manual, Date.Today, 1, 3,
                                                                   mTiposGeneral.TiposProveedorProvisionRodadosENUM.AlmacenInterno, 5, "AB123CD", "CAMION", Decimal.MinValue, 1, 0, Short.MinValue, "", ds))
      ' The column is read with a plain query because only the raw value tells a NULL apart from a
      ' stored number.
      Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlClient.SqlCommand("SELECT KM_ACTUAL FROM PROVISIONES_RODADOS WHERE REGISTRO_CUIT = 1 AND REGISTRO = @REGISTRO", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            Assert.Equal(DBNull.Value, cmd.ExecuteScalar)
         End Using
      End Using
      ' INSERT took 2 out and UPDATE saved the same 2. A result of -2 shows the update replaced
      ' the first entry, since adding a second one would leave -4.
      Assert.Equal(-2D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("MP1", 1, ""))
   End Sub

End Class
