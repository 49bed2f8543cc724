Imports System.Data.SqlClient
Imports TelvoRo
Imports TelvoRo.mTiposGeneral
Imports Xunit

''' <summary>
''' Sales through TelvoRo's classes: orders, quotes, Z closings, clients and lists, each on a new
''' database with the tables its test needs made by the classes' own CREATE methods.
''' </summary>
Public Class VentasTests

   ''' <summary>
   ''' A new database for the company 1, local 0, with these tables made inside one transaction.
   ''' </summary>
   Friend Shared Sub Base(nombre As String, ParamArray tablas() As Action(Of SqlTransaction))
      ' Each test passes its own database name, so no test sees the rows or tables of another; the
      ' globals set next and the transaction below depend on this database being the current one.
      BaseDatos.Nueva(nombre)
      ' The raw INSERT statements in the tests write REGISTRO_CUIT 1 and NUMERO_LOCAL 0 by hand,
      ' so they must match these two globals, and the class methods are called with local 0 to
      ' match as well.
      mDB.REGISTRO_CUIT = 1
      mDB.P_NUMERO_LOCAL = 0
      ' The CREATE delegates run one after another in the order they were passed, all on the same
      ' transaction; if any of them throws, the loop stops and the tables after it are not
      ' created.
      BaseDatos.EnTransaccion(Sub(trs)
                                 For Each crear In tablas
                                    crear(trs)
                                 Next
                              End Sub)
   End Sub

   ''' <summary>
   ''' A typed row with every column the test leaves out set to zero, "" or False, as the sales
   ''' forms fill them.
   ''' </summary>
   Friend Shared Function Fila(Of T As DataRow)(tabla As DataTable, ParamArray valores() As Object) As T
      ' A first pass gives every typed column a default, and a second pass writes the caller's
      ' values over those defaults. Columns typed Object are skipped and keep DBNull.
      ' Convert.ChangeType turns the integer 0 into 0D, 0S or False as the column needs. A column
      ' type that Int32 cannot convert to would throw InvalidCastException here.
      Dim r = tabla.NewRow()
      For Each c As DataColumn In tabla.Columns
         If c.DataType Is GetType(String) Then
            r(c) = ""
         ElseIf c.DataType Is GetType(Date) Then
            r(c) = #1/1/2024#
         ElseIf c.DataType IsNot GetType(Object) Then
            r(c) = Convert.ChangeType(0, c.DataType)
         End If
      Next
      ' valores holds name and value pairs, so i steps by 2. For example, ("RENGLON", 1, "CODIGO",
      ' "A1") sets two columns, at i = 0 and i = 2. An odd count fails on valores(i + 1), and a
      ' column name the table lacks also throws. Each value must fit its column, such as 21.0F for
      ' a Single.
      For i = 0 To valores.Length - 1 Step 2
         r(CStr(valores(i))) = valores(i + 1)
      Next
      ' The row is added to the caller's table before it is returned, because the INSERT and
      ' UPDATE calls read the rows from the dataset. Every caller ignores the returned row. The
      ' CType succeeds only when T is the row type of that typed table.
      tabla.Rows.Add(r)
      Return CType(r, T)
   End Function

   ''' <summary>
   ''' Saves an order in one transaction and reads it back. It then adds a bare second order to
   ''' check that each read is made by registro. Finally it updates the order and annuls it in the
   ''' same transaction, and annuls part of one item separately.
   ''' </summary>
   <Fact>
   Public Sub Un_pedido_se_graba_con_items_e_impuestos_cambia_y_anula()
      Base("ELVEDOR_TEST_VENTAS_PEDIDOS", AddressOf oTABLA_CUITS.CREATE, AddressOf oVENTAS_PEDIDOS.CREATE, AddressOf oVENTAS_PEDIDOS_ITEMS.CREATE, AddressOf oVENTAS_PEDIDOS_IMPUESTOS.CREATE)
      Dim ds As New DataSetVENTAS_PEDIDOS
      ' The item is 10 × 100 = 1000 net. The tax row below adds 21 % of 1000, which is 210. That
      ' gives the 1210 that the header totals in INSERT repeat: 1000, 210 and 1210.
      Fila(Of DataSetVENTAS_PEDIDOS.VENTAS_PEDIDOS_ITEMSRow)(ds.VENTAS_PEDIDOS_ITEMS, "RENGLON", 1, "CODIGO", "A1", "DESCRIPCION", "YERBA", "CANTIDAD", 10D, "PRECIO", 100D, "IMPORTE_TOTAL", 1210D)
      Fila(Of DataSetVENTAS_PEDIDOS.VENTAS_PEDIDOS_IMPUESTOSRow)(ds.VENTAS_PEDIDOS_IMPUESTOS, "RENGLON", 1, "CODIGO", 5, "DESCRIPCION", "IVA 21", "PORCENTAJE_IVA", 21.0F, "BASE_IMPONIBLE", 1000D, "IMPORTE", 210D)
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' registro is assigned inside the lambda, so the value returned
                                 ' by INSERT can be read only after EnTransaccion has run the
                                 ' block.
                                 registro = oVENTAS_PEDIDOS.INSERT(trs, #3/1/2024#, 1, 15, 7, TiposCondicionIVAClientesENUM.ConsumidorFinal, 96, "20111222", "CLIENTE", "", "", "", "", "POSADAS", "3300", 14S, "", TiposCondicionVentaENUM.Contado, 1, #3/31/2024#,
                                                                   0D, 0D, 1000D, 0D, 0D, 210D, 0D, 0D, 0D, 0D, 0D, 0D, 1210D, TiposMonedaENUM.PESOS, 1D, "", Integer.MinValue, Nothing, Int32.MinValue, 0, Int32.MinValue, False, ds)
                              End Sub)
      Assert.Equal(10D, oVENTAS_PEDIDOS.SELECT_ITEMS_CANTIDAD(0, registro, 1))
      Assert.Equal(1210D, oVENTAS_PEDIDOS.SELECT_IMPORTE_TOTAL(0, registro))
      ' The document type is the order's own, with another order of the company beside it.
      BaseDatos.EnTransaccion(Sub(trs) Call New SqlCommand("INSERT INTO VENTAS_PEDIDOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, TIPO_DOCUMENTO) VALUES (1, 0, " & registro + 1 & ", 80)", trs.Connection, trs).ExecuteNonQuery())
      ' Assert.Equal compares the two Short arrays element by element. The order must report 96
      ' and the bare row 80, which shows that SELECT_TIPO_DOCUMENTO does not just return the first
      ' row.
      Assert.Equal({96S, 80S}, {oVENTAS_PEDIDOS.SELECT_TIPO_DOCUMENTO(0, registro), oVENTAS_PEDIDOS.SELECT_TIPO_DOCUMENTO(0, registro + 1)})

      ' The same dataset row used by INSERT is edited and passed to UPDATE. The header totals are
      ' recomputed by hand: 12 × 100 = 1200 net, plus 252 tax at 21 %, for 1452.
      ds.VENTAS_PEDIDOS_ITEMS(0).CANTIDAD = 12D
      BaseDatos.EnTransaccion(Sub(trs)
                                 oVENTAS_PEDIDOS.UPDATE(trs, 0, registro, #3/2/2024#, 1, 15, 7, TiposCondicionIVAClientesENUM.ConsumidorFinal, 96, "20111222", "CLIENTE", "", "", "", "", "POSADAS", "3300", 14S, "", TiposCondicionVentaENUM.Contado, 1, #3/31/2024#,
                                                        0D, 0D, 1200D, 0D, 0D, 252D, 0D, 0D, 0D, 0D, 0D, 0D, 1452D, TiposMonedaENUM.PESOS, 1D, "", Integer.MinValue, Nothing, Int32.MinValue, 0, Int32.MinValue, False, ds)
                                 ' The annulment runs after UPDATE in the same transaction. The
                                 ' reads that follow expect both the new quantity and date and the
                                 ' annulled flag, so annulling must not undo the update.
                                 oVENTAS_PEDIDOS.UPDATE_ANULAR(trs, 0, registro)
                              End Sub)
      Assert.Equal(12D, oVENTAS_PEDIDOS.SELECT_ITEMS_CANTIDAD(0, registro, 1))
      Assert.Equal(#3/2/2024#, oVENTAS_PEDIDOS.SELECT_FECHA(0, registro))
      Assert.True(oVENTAS_PEDIDOS.SELECT_ANULADO(0, registro))

      oVENTAS_PEDIDOS_ITEMS.UPDATE_CANTIDAD_ANULADO(0, registro, 1, 4D, "SIN STOCK")
      Assert.Equal(4D, oVENTAS_PEDIDOS_ITEMS.SELECT_ITEMS_CANTIDAD_ANULADO(0, registro, 1))
   End Sub

   ''' <summary>
   ''' Saves a quote, finds it by its number, updates it, and deletes it. Each write runs in its own
   ''' transaction.
   ''' </summary>
   <Fact>
   Public Sub Un_presupuesto_se_graba_con_items_e_impuestos_cambia_y_se_borra()
      Base("ELVEDOR_TEST_VENTAS_PRESUPUESTOS", AddressOf oTABLA_CUITS.CREATE, AddressOf oVENTAS_PRESUPUESTOS.CREATE, AddressOf oVENTAS_PRESUPUESTOS_ITEMS.CREATE, AddressOf oVENTAS_PRESUPUESTOS_IMPUESTOS.CREATE)
      Dim ds As New DataSetVENTAS_PRESUPUESTOS
      ' PRECIO is not given, so Fila leaves it at 0. The 484 matches the header: 400 plus 21 % of
      ' 400, which is 84.
      Fila(Of DataSetVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_ITEMSRow)(ds.VENTAS_PRESUPUESTOS_ITEMS, "RENGLON", 1, "CODIGO", "A1", "DESCRIPCION", "YERBA", "CANTIDAD", 4D, "IMPUESTO_ICLYGN", 1.5D, "IMPORTE_TOTAL", 484D)
      Fila(Of DataSetVENTAS_PRESUPUESTOS.VENTAS_PRESUPUESTOS_IMPUESTOSRow)(ds.VENTAS_PRESUPUESTOS_IMPUESTOS, "RENGLON", 1, "CODIGO", 5, "DESCRIPCION", "IVA 21", "IMPORTE", 84D)
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 registro = oVENTAS_PRESUPUESTOS.INSERT(trs, #4/1/2024#, 1, 3, Integer.MinValue, TiposCondicionIVAClientesENUM.ConsumidorFinal, 99, "", "MOSTRADOR", "", "", "", "", "", "", Short.MinValue, "", TiposCondicionVentaENUM.Contado, 1, #4/30/2024#,
                                                                        0D, 0D, 400D, 0D, 0D, 84D, 0D, 0D, 0D, 0D, 0D, 0D, 484D, TiposMonedaENUM.PESOS, 1D, "OBRA", Integer.MinValue, False, ds)
                              End Sub)
      Assert.Equal("YERBA", oVENTAS_PRESUPUESTOS.SELECT_ITEMS_DESCRIPCION(0, registro, 1))
      ' The lookup uses the same 1 and 3 passed to INSERT, plus the year of the quote's date, and
      ' must give back the registro that INSERT returned.
      Assert.Equal(registro, oVENTAS_PRESUPUESTOS.SELECT_REGISTRO(1, 3, 2024))
      BaseDatos.EnTransaccion(Sub(trs) Call New SqlCommand("INSERT INTO VENTAS_PRESUPUESTOS (REGISTRO_CUIT, NUMERO_LOCAL, REGISTRO, TIPO_DOCUMENTO) VALUES (1, 0, " & registro + 1 & ", 80)", trs.Connection, trs).ExecuteNonQuery())
      Assert.Equal({99S, 80S}, {oVENTAS_PRESUPUESTOS.SELECT_TIPO_DOCUMENTO(0, registro), oVENTAS_PRESUPUESTOS.SELECT_TIPO_DOCUMENTO(0, registro + 1)})

      BaseDatos.EnTransaccion(Sub(trs)
                                 ' The header total becomes 500 while the items still add up to
                                 ' 400 + 84 = 484. Reading back 500 shows that the stored total is
                                 ' the one passed in and is not recomputed from the rows.
                                 oVENTAS_PRESUPUESTOS.UPDATE(trs, 0, registro, #4/2/2024#, 1, 3, Integer.MinValue, TiposCondicionIVAClientesENUM.ConsumidorFinal, 99, "", "MOSTRADOR", "", "", "", "", "", "", Short.MinValue, "", TiposCondicionVentaENUM.Contado, 1, #4/30/2024#,
                                                             0D, 0D, 400D, 0D, 0D, 84D, 0D, 0D, 0D, 0D, 0D, 0D, 500D, TiposMonedaENUM.PESOS, 1D, "OBRA NUEVA", Integer.MinValue, False, ds)
                              End Sub)
      Assert.Equal(500D, oVENTAS_PRESUPUESTOS.SELECT_IMPORTE_TOTAL(0, registro))
      Assert.Equal("OBRA NUEVA", oVENTAS_PRESUPUESTOS.SELECT_DESCRIPCION(0, registro))

      BaseDatos.EnTransaccion(Sub(trs) oVENTAS_PRESUPUESTOS.DELETE(trs, 0, registro))
      ' EXISTE is asked with the same triple that SELECT_REGISTRO used above, so it finds nothing
      ' only if DELETE removed that quote.
      Assert.False(oVENTAS_PRESUPUESTOS.EXISTE(1, 3, 2024))
   End Sub

   ''' <summary>
   ''' Records one Z closing on a new database, sets its daily summary date in the same transaction,
   ''' and reads its fields back.
   ''' </summary>
   <Fact>
   Public Sub Un_cierre_Z_se_numera_por_local_y_se_contabiliza()
      ' oGT_META_DATOS.CREATE needs an extra 0, so a lambda fits it to Action(Of SqlTransaction).
      ' oPUNTOS_VENTAS_CIERRES_Z.CREATE already has that shape, so AddressOf is enough for it.
      Base("ELVEDOR_TEST_CIERRES_Z", Sub(trs) oGT_META_DATOS.CREATE(trs, 0), AddressOf oPUNTOS_VENTAS_CIERRES_Z.CREATE)
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' The amounts are consistent with each other: 1680 is 21 % of
                                 ' 8000, and 8000 + 1680 = 9680. Likewise 42 is 21 % of 200, and
                                 ' 200 + 42 = 242, on the negative side. The 2 and 45 passed here
                                 ' are what SELECT_REGISTRO looks up below.
                                 registro = oPUNTOS_VENTAS_CIERRES_Z.INSERT(trs, 0, TiposComprobanteENUM.TicketFacturaB, TiposAltaCierreZ.Manual, #5/1/2024#, 2, 45, 120, 30, 4, 1, 10, 150, 121, 90, 31, 5, 4, 1,
                                                                            9680D, 1680D, 0D, 0D, 0D, -242D, -42D, 0D, 0D, 0D, TiposActividadENUM.PorMenorYotras)
                                 ' This uses the registro just returned, inside the same
                                 ' transaction, so the date is set before anything is committed.
                                 oPUNTOS_VENTAS_CIERRES_Z.UPDATE_FECHA_RESUMEN_DIARIO(trs, 0, registro, #5/2/2024#)
                              End Sub)
      ' This is the first closing in an empty table, so its registro is expected to be 1.
      Assert.Equal(1, registro)
      Assert.Equal(registro, oPUNTOS_VENTAS_CIERRES_Z.SELECT_REGISTRO(2, 45))
      Assert.Equal(9680D, oPUNTOS_VENTAS_CIERRES_Z.SELECT_IMPORTE_TOTAL_FACTURADO_DF(0, registro))
      Assert.Equal(120, oPUNTOS_VENTAS_CIERRES_Z.SELECT_NUMERO_ULTIMO_DF_BC(0, registro))
      ' Local 0 is passed here as a Byte, while the other reads pass the literal 0.
      Assert.Equal(#5/2/2024#, oPUNTOS_VENTAS_CIERRES_Z.SELECT_FECHA_RESUMEN_DIARIO(CByte(0), registro))
   End Sub

   ''' <summary>A sales point keeps the last number of its other invoices.</summary>
   <Fact>
   Public Sub Un_punto_de_venta_guarda_el_ultimo_numero_de_otras_facturas()
      Base("ELVEDOR_TEST_PUNTOS_VENTA", AddressOf oTABLA_PUNTOS_VENTA.CREATE)
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_PUNTOS_VENTA.INSERT(trs, 2, 914, TiposFormaEmisionFacturaENUM.Manual, "", "", "", #1/1/2030#, "", Integer.MinValue, 1, 0, 1)
                                 oTABLA_PUNTOS_VENTA.UPDATE_NUMERO_FACTURA_OTROS(trs, 2, 15)
                              End Sub)
      ' The query has no WHERE clause and reads the first row. That works because the table holds
      ' only the sales point 2 inserted above.
      Assert.Equal(15, CInt(Tesoreria.Valor("SELECT NUMERO_FACTURA_OTROS FROM TABLA_PUNTOS_VENTA")))
   End Sub

   <Fact>
   Public Sub Un_cliente_se_graba_con_exclusiones_de_impuestos_y_precios_propios()
      ' Creates the client table, its tax-exclusion table, and the per-client item price table, in
      ' that order.
      Base("ELVEDOR_TEST_CLIENTES", AddressOf oTABLA_CLIENTES.CREATE, AddressOf oTABLA_CLIENTES.CREATE_TABLA_CLIENTES_EXCLUSION_IMPUESTOS, AddressOf oTABLA_CLIENTES_ITEMS_PRECIOS.CREATE_TABLA_CLIENTES_ITEMS_PRECIO)
      Dim ds As New DataSetTABLA_CLIENTES
      ' The exclusion row sets only CODIGO_IMPUESTO = 3. The direct query below filters on NUMERO
      ' = 25, so INSERT must write the client number into this row.
      Fila(Of DataSetTABLA_CLIENTES.TABLA_CLIENTES_EXCLUSION_IMPUESTOSRow)(ds.TABLA_CLIENTES_EXCLUSION_IMPUESTOS, "CODIGO_IMPUESTO", 3)
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_CLIENTES.INSERT(trs, 25, "ALMACEN SUR", TiposCondicionIVAClientesENUM.ResponsableInscripto, TiposCondicionIIBBClientesEnum.Inscripto, TiposDocumentoENUM.CUIT, "20111222333", "", "AV. MITRE", "100", "", "", "POSADAS", "3300", 14S, "AR",
                                                        TiposCondicionVentaENUM.CuentaCorriente, "", "", "", 2, 5D, 0D, False, TiposCuentaCorrienteENUM.Habilitado, 50000D, "", "", ds.TABLA_CLIENTES_EXCLUSION_IMPUESTOS)
                              End Sub)
      ' Both price calls take no transaction. Reading 90 afterwards shows that the UPDATE replaced
      ' the inserted 95 and did not add a second price.
      oTABLA_CLIENTES_ITEMS_PRECIOS.INSERT_TABLA_CLIENTES_ITEMS_PRECIOS(25, "A1", 95D)
      oTABLA_CLIENTES_ITEMS_PRECIOS.UPDATE_TABLA_CLIENTES_ITEMS_PRECIOS(25, "A1", 90D)

      Assert.Equal(25, oTABLA_CLIENTES.SELECT_NUMERO(TiposDocumentoENUM.CUIT, "20111222333"))
      Assert.Equal(TiposCondicionVentaENUM.CuentaCorriente, oTABLA_CLIENTES.SELECT_CONDICION_VENTA(25))
      Assert.Equal(90D, oTABLA_CLIENTES_ITEMS_PRECIOS.SELECT_TABLA_CLIENTES_ITEMS_PRECIOS_PRECIO(25, "A1"))
      ' No class method is used to read exclusions, so the row is read straight from the database
      ' with the shared connection string.
      Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Assert.Equal(3, CInt(New SqlCommand("SELECT CODIGO_IMPUESTO FROM TABLA_CLIENTES_EXCLUSION_IMPUESTOS WHERE NUMERO = 25", cnn).ExecuteScalar()))
      End Using
   End Sub

   <Fact>
   Public Sub Una_lista_de_facturacion_guarda_sus_comprobantes_con_items_y_precios()
      Base("ELVEDOR_TEST_LISTAS", AddressOf oTABLA_LISTAS_PRECIOS.CREATE, AddressOf oTABLA_LISTAS_FACTURACION.CREATE, AddressOf oTABLA_LISTAS_FACTURACION_COMPROBANTES.CREATE, AddressOf oTABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS.CREATE)
      ' The item table is a standalone typed table, passed directly to the voucher INSERT.
      Dim items As New DataSetTABLA_LISTAS_FACTURACION.ITEMSDataTable
      Fila(Of DataSetTABLA_LISTAS_FACTURACION.ITEMSRow)(items, "CODIGO", "S1", "DESCRIPCION", "ABONO", "CANTIDAD", 1D, "PRECIO", 1500D)
      Dim lista, comprobante As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_LISTAS_PRECIOS.INSERT(trs, 2, "MAYORISTA", 30)
                                 lista = oTABLA_LISTAS_FACTURACION.INSERT(trs, "ABONOS", TiposConceptoFacturaVentaENUM.Servicios)
                                 ' The lista returned by the list INSERT becomes the parent key of
                                 ' the voucher, and client 25 is read back through both of those
                                 ' keys.
                                 comprobante = oTABLA_LISTAS_FACTURACION_COMPROBANTES.INSERT(trs, lista, 25, TiposComprobanteENUM.FacturaB, "202401", "202412", "", items)
                              End Sub)
      Assert.Equal("MAYORISTA", oTABLA_LISTAS_PRECIOS.SELECT_DESCRIPCION(2))
      Assert.Equal(TiposConceptoFacturaVentaENUM.Servicios, oTABLA_LISTAS_FACTURACION.SELECT_TIPO_CONCEPTO_FE(lista))
      Assert.Equal(25, oTABLA_LISTAS_FACTURACION_COMPROBANTES.SELECT_NUMERO_CLIENTE(lista, comprobante))
      Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         ' lista is joined into the SQL text. ExecuteScalar returns the PRECIO of the first row,
         ' and that row is the only item saved.
         Assert.Equal(1500D, CDec(New SqlCommand("SELECT PRECIO FROM TABLA_LISTAS_FACTURACION_COMPROBANTES_ITEMS WHERE REGISTRO_LISTA = " & lista, cnn).ExecuteScalar()))
      End Using
   End Sub

   ''' <summary>
   ''' The unattended recalculation prices an item from its cost with the item's own margin on the
   ''' list (cost 85 at 40 % gives 119), not with the list's default margin of 30 %; on a list where
   ''' the item has no price yet, with that default (110.50), and the price is added. With prices
   ''' of 2 decimals, as the library's caller sets them, the net stored is the one whose final
   ''' price with VAT 10.5 % is whole: 131 / 1.105 = 118.55 and 122 / 1.105 = 110.41.
   ''' </summary>
   <Fact>
   Public Sub El_recalculo_desatendido_de_precios_usa_el_margen_propio_del_item()
      Base("ELVEDOR_TEST_PRECIOS_VENTA", AddressOf oTABLA_CUITS.CREATE, AddressOf oTIPOS_PORCENTAJE_IVA.CREATE, AddressOf oTABLA_LISTAS_PRECIOS.CREATE, AddressOf oTABLA_ITEMS_VENTA.CREATE,
           AddressOf oTABLA_ITEMS_VENTA_PRECIOS.CREATE, AddressOf oTABLA_ITEMS_VENTA_BULTOS.CREATE)
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_LISTAS_PRECIOS.INSERT(trs, 2, "MAYORISTA", 30)
                                 oTABLA_LISTAS_PRECIOS.INSERT(trs, 3, "MINORISTA", 30)
                                 ' Whatever the list INSERT stored, this sets every list to a
                                 ' margin of 30 and a differential of 0. Both lists therefore
                                 ' start from the same default.
                                 Using cmd As New SqlCommand("UPDATE TABLA_LISTAS_PRECIOS SET PORCENTAJE_MARGEN = 30, PORCENTAJE_DIFERENCIAL = 0", trs.Connection, trs)
                                    cmd.ExecuteNonQuery()
                                 End Using
                                 MaestrosTests.MateriaPrima(trs, "YV1", 85D, #3/1/2023#)
                                 ' Only list 2 gets a stored price, with its own margin of 40.
                                 ' List 3 has no row, so the recalculation has to add one.
                                 oTABLA_ITEMS_VENTA_PRECIOS.INSERT(trs, "YV1", 2, 100D, #3/1/2023#, TiposActualizacionPrecioVentaENUM.Desatendido, 40.0F, 0.0F)
                              End Sub)
      Dim listas As New DataTable
      ' The adapter opens and closes its own connection to fill the lists table that the
      ' recalculation walks through.
      Using da As New SqlDataAdapter(oTABLA_LISTAS_PRECIOS.SQL, mDB.CADENA_CONEXION_SQLSERVER)
         da.Fill(listas)
      End Using
      ' The Finally puts DECIMALES_PRECIO back to 0 even if the recalculation throws. Other code
      ' that shares this global then still sees the value it had before.
      mVariablesGlobales.DECIMALES_PRECIO = 2
      Try
         BaseDatos.EnTransaccion(Sub(trs) oTABLA_ITEMS_VENTA_PRECIOS.RECALCULO_DESATENDIDO_PRECIOS_VENTA(trs, "YV1", listas))
      Finally
         mVariablesGlobales.DECIMALES_PRECIO = 0
      End Try
      ' 119 × 1.105 = 131.495 and 110.50 × 1.105 = 122.10. Their whole values, 131 and 122,
      ' divided back give 118.55 for list 2 and 110.41 for list 3.
      Assert.Equal({118.55D, 110.41D}, {oTABLA_ITEMS_VENTA_PRECIOS.SELECT_PRECIO("YV1", 2), oTABLA_ITEMS_VENTA_PRECIOS.SELECT_PRECIO("YV1", 3)})
   End Sub

   ''' <summary>An order of one line, valid until fecha_vigencia (Nothing: no date); its registro.</summary>
   Private Shared Function PedidoDeUnRenglon(trs As SqlTransaction, fecha_vigencia As Date) As Integer
      ' A fresh dataset with one item is built on every call, so callers do not share rows.
      Dim ds As New DataSetVENTAS_PEDIDOS
      Fila(Of DataSetVENTAS_PEDIDOS.VENTAS_PEDIDOS_ITEMSRow)(ds.VENTAS_PEDIDOS_ITEMS, "RENGLON", 1, "CODIGO", "A1", "DESCRIPCION", "YERBA", "CANTIDAD", 10D, "PRECIO", 100D, "IMPORTE_TOTAL", 1210D)
      ' Passing Nothing as fecha_vigencia gives Date's default value. The caller that does this
      ' later expects FECHA_VIGENCIA to read back as DBNull.
      Return oVENTAS_PEDIDOS.INSERT(trs, #3/1/2024#, 1, 16, 7, TiposCondicionIVAClientesENUM.ConsumidorFinal, 96, "20111222", "CLIENTE", "", "", "", "", "POSADAS", "3300", 14S, "", TiposCondicionVentaENUM.Contado, 1, fecha_vigencia,
                                    0D, 0D, 1000D, 0D, 0D, 210D, 0D, 0D, 0D, 0D, 0D, 0D, 1210D, TiposMonedaENUM.PESOS, 1D, "", Integer.MinValue, Nothing, Int32.MinValue, 0, Int32.MinValue, False, ds)
   End Function

   <Fact>
   Public Sub Un_pedido_sin_fecha_de_vigencia_se_cambia_y_la_deja_vacia()
      Base("ELVEDOR_TEST_VENTAS_PEDIDOS_VIGENCIA", AddressOf oTABLA_CUITS.CREATE, AddressOf oVENTAS_PEDIDOS.CREATE, AddressOf oVENTAS_PEDIDOS_ITEMS.CREATE, AddressOf oVENTAS_PEDIDOS_IMPUESTOS.CREATE)
      Dim registro As Integer
      ' The order is saved with no validity date through the helper.
      BaseDatos.EnTransaccion(Sub(trs) registro = PedidoDeUnRenglon(trs, Nothing))
      Dim ds As New DataSetVENTAS_PEDIDOS
      Fila(Of DataSetVENTAS_PEDIDOS.VENTAS_PEDIDOS_ITEMSRow)(ds.VENTAS_PEDIDOS_ITEMS, "RENGLON", 1, "CODIGO", "A1", "DESCRIPCION", "YERBA", "CANTIDAD", 12D, "PRECIO", 100D, "IMPORTE_TOTAL", 1452D)
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Nothing is passed again for the validity date, so the update
                                 ' must leave the column empty instead of storing Date's default.
                                 oVENTAS_PEDIDOS.UPDATE(trs, 0, registro, #3/2/2024#, 1, 16, 7, TiposCondicionIVAClientesENUM.ConsumidorFinal, 96, "20111222", "CLIENTE", "", "", "", "", "POSADAS", "3300", 14S, "", TiposCondicionVentaENUM.Contado, 1, Nothing,
                                                        0D, 0D, 1200D, 0D, 0D, 252D, 0D, 0D, 0D, 0D, 0D, 0D, 1452D, TiposMonedaENUM.PESOS, 1D, "", Integer.MinValue, Nothing, Int32.MinValue, 0, Int32.MinValue, False, ds)
                              End Sub)
      Assert.Equal(12D, oVENTAS_PEDIDOS.SELECT_ITEMS_CANTIDAD(0, registro, 1))
      ' This reads the only order in the table and expects DBNull, which means no date was stored.
      Assert.Equal(DBNull.Value, Tesoreria.Valor("SELECT FECHA_VIGENCIA FROM VENTAS_PEDIDOS"))
   End Sub

   <Fact>
   Public Sub Un_pedido_guarda_la_fecha_en_que_se_mando_por_mail()
      Base("ELVEDOR_TEST_VENTAS_PEDIDOS_MAIL", AddressOf oTABLA_CUITS.CREATE, AddressOf oVENTAS_PEDIDOS.CREATE, AddressOf oVENTAS_PEDIDOS_ITEMS.CREATE, AddressOf oVENTAS_PEDIDOS_IMPUESTOS.CREATE)
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = PedidoDeUnRenglon(trs, #3/31/2024#))
      ' The mail date is written in a separate transaction after the order exists. A date
      ' different from the validity date shows which column was written.
      BaseDatos.EnTransaccion(Sub(trs) oVENTAS_PEDIDOS.UPDATE_FECHA_MAIL(trs, 0, registro, #3/5/2024#))
      Assert.Equal(#3/5/2024#, CDate(Tesoreria.Valor("SELECT FECHA_MAIL FROM VENTAS_PEDIDOS")))
   End Sub

   <Fact>
   Public Sub Un_presupuesto_guarda_la_fecha_en_que_se_mando_por_mail()
      Base("ELVEDOR_TEST_VENTAS_PRESUPUESTOS_MAIL", AddressOf oTABLA_CUITS.CREATE, AddressOf oVENTAS_PRESUPUESTOS.CREATE, AddressOf oVENTAS_PRESUPUESTOS_ITEMS.CREATE, AddressOf oVENTAS_PRESUPUESTOS_IMPUESTOS.CREATE)
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' A quote with an empty dataset, and so with no items or taxes,
                                 ' is enough for writing its mail date.
                                 registro = oVENTAS_PRESUPUESTOS.INSERT(trs, #4/1/2024#, 1, 4, Integer.MinValue, TiposCondicionIVAClientesENUM.ConsumidorFinal, 99, "", "MOSTRADOR", "", "", "", "", "", "", Short.MinValue, "", TiposCondicionVentaENUM.Contado, 1, #4/30/2024#,
                                                                        0D, 0D, 400D, 0D, 0D, 84D, 0D, 0D, 0D, 0D, 0D, 0D, 484D, TiposMonedaENUM.PESOS, 1D, "OBRA", Integer.MinValue, False, New DataSetVENTAS_PRESUPUESTOS)
                              End Sub)
      BaseDatos.EnTransaccion(Sub(trs) oVENTAS_PRESUPUESTOS.UPDATE_FECHA_MAIL(trs, 0, registro, #4/5/2024#))
      ' The query has no WHERE clause and reads the only quote, converting the result with CDate
      ' before comparing it.
      Assert.Equal(#4/5/2024#, CDate(Tesoreria.Valor("SELECT FECHA_MAIL FROM VENTAS_PRESUPUESTOS")))
   End Sub

End Class
