Imports System.Data.SqlClient
Imports TelvoRo
Imports Xunit

''' <summary>
''' Purchase tickets and their suppliers through TelvoRo, each step in one transaction as the weighing
''' forms run it.
''' </summary>
Public Class TiquesBasculaComprasTests

   <Fact>
   Public Sub Un_proveedor_da_su_nombre_y_su_operador_INYM()
      ' Only the two supplier tables are needed for this test.
      BaseDatos.Nueva("ELVEDOR_TEST_PROVEEDORES")
      mDB.REGISTRO_CUIT = 1
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_PROVEEDORES.CREATE(trs)
                                 oTABLA_PROVEEDORES_OPERADOR_INYM.CREATE(trs)
                                 ' Supplier 7 is inserted with one operator row of type 2.
                                 Proveedor(trs, 7, "K-123")
                              End Sub)
      Assert.True(oTABLA_PROVEEDORES.EXISTE(7))
      ' Supplier 8 was never inserted.
      Assert.False(oTABLA_PROVEEDORES.EXISTE(8))
      Assert.Equal("ROMERO HUGO", oTABLA_PROVEEDORES.SELECT_NOMBRE(7))
      ' Supplier 7 has exactly one operator row, the one Proveedor adds.
      Assert.Equal(1, oTABLA_PROVEEDORES_OPERADOR_INYM.SELECT_COUNT(7))
      Assert.Equal(CByte(2), oTABLA_PROVEEDORES_OPERADOR_INYM.SELECT_TIPO(7))
      ' The operator number is looked up by supplier and by operator type.
      Assert.Equal("K-123", oTABLA_PROVEEDORES_OPERADOR_INYM.SELECT_NUMERO_OPERADOR(7, 2))
   End Sub

   <Fact>
   Public Sub Un_tique_de_compra_se_graba_con_su_asiento_de_stock_se_cambia_anula_y_borra()
      Base("ELVEDOR_TEST_TIQUES_COMPRA")

      Dim inicial, registro As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' The first weighing, 15200 gross of YV1, returns its registro.
                                 ' The ticket carries that registro, so recording the ticket marks
                                 ' the weighing.
                                 inicial = oTIQUES_BASCULA_INICIAL.INSERT(trs, Date.Today, 1, "YV1", 15200D, Date.Now, "PEREZ", "AB123CD", "", "R-1", "")
                                 ' Registro 0 makes Compra insert, and a net of 9500 gives a tare
                                 ' of 5700.
                                 registro = Compra(trs, 0, inicial, 9500D)
                              End Sub)
      ' The ticket's net weight comes into warehouse 1 as stock.
      Assert.Equal(9500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal(CInt(Module2.TiposTiqueBasculaFinalENUM.Compra), TipoTiqueFinal(inicial))

      ' Rewriting with 9800 replaces the entry: the stock reads 9800, not 9500 + 9800.
      BaseDatos.EnTransaccion(Sub(trs) Compra(trs, registro, inicial, 9800D))
      Assert.Equal(9800D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal(9800D, oTIQUES_BASCULA.SELECT_PESO_NETO2(registro))

      ' Voiding takes the stock entry away while the ticket stays.
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA.UPDATE_ANULAR(trs, registro, "ANULADO"))
      Assert.True(oTIQUES_BASCULA.SELECT_ANULADO(registro))
      Assert.False(oTIQUES_BASCULA.EXISTE_ASIENTO_STOCK(registro))

      ' Restoring posts the entry again at the rewritten 9800.
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA.UPDATE_REVERTIR_ANULAR(trs, registro, ""))
      Assert.Equal(9800D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))

      ' Deleting removes the ticket and its stock, and the first weighing's final-ticket type goes
      ' back to Nulo.
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA.DELETE(trs, registro))
      Assert.False(oTIQUES_BASCULA.EXISTE(1, 1))
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal(CInt(Module2.TiposTiqueBasculaFinalENUM.Nulo), TipoTiqueFinal(inicial))
   End Sub

   ''' <summary>
   ''' Ticket 1-1 of supplier 7 into warehouse 1, recorded (registro 0) or rewritten, with the values
   ''' the final weighing form hands on.
   ''' </summary>
   Friend Shared Function Compra(trs As SqlTransaction, registro As Integer, inicial As Integer, neto As Decimal) As Integer
      ' Registro 0 means a new ticket, and any other number is rewritten with the same values.
      ' Tare is 15200 - neto and the amount is neto × 85, so a net of 9500 gives a tare of 5700
      ' and an amount of 807500.
      If registro = 0 Then
         Return oTIQUES_BASCULA.INSERT(trs, Date.Today, 1, 1, Module2.TiposProductorMateriaPrimaENUM.Proveedor, 7, "ROMERO HUGO", 2, "", "YV1", 15200D, 15200D - neto, 0D, neto, neto,
                                       Date.Now, Date.Now, 85D, #3/1/2023#, Module2.TiposPrecioMateriaPrimaENUM.PRECIO_DE_COMPRA, "PEREZ", "AB123CD", "", "R-1",
                                       Module2.TiposCosechadorENUM.PersonalPropio, Integer.MinValue, "", neto * 85D, 0D, 0D, Decimal.MinValue, Date.MinValue, Date.MinValue,
                                       Module2.TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE, 0D, 0D, inicial, "", 1, "", mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM.CONTROLA_FACTURACION)
      End If
      ' UPDATE's return value is passed on, and the rewrite call in the test ignores it.
      Return oTIQUES_BASCULA.UPDATE(trs, registro, Date.Today, 1, 1, Module2.TiposProductorMateriaPrimaENUM.Proveedor, 7, "ROMERO HUGO", 2, "", "YV1", 15200D, 15200D - neto, 0D, neto, neto,
                                    Date.Now, Date.Now, 85D, #3/1/2023#, Module2.TiposPrecioMateriaPrimaENUM.PRECIO_DE_COMPRA, "PEREZ", "AB123CD", "", "R-1",
                                    Module2.TiposCosechadorENUM.PersonalPropio, Integer.MinValue, "", neto * 85D, 0D, 0D, Decimal.MinValue, Date.MinValue, Date.MinValue,
                                    Module2.TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE, 0D, 0D, inicial, "", 1, "", mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM.CONTROLA_FACTURACION)
   End Function

   ''' <summary>
   ''' The first weighing's final-ticket type; a NULL column is Nulo, as a new one starts.
   ''' </summary>
   Friend Shared Function TipoTiqueFinal(inicial As Integer) As Integer
      ' Reads on its own connection, so only committed values are seen.
      Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlCommand("SELECT TIPO_TIQUE_FINAL FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO = @REGISTRO", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO", inicial)
            Dim tipo = cmd.ExecuteScalar()
            Return If(IsDBNull(tipo), 0, CInt(tipo))
         End Using
      End Using
   End Function

   ''' <summary>
   ''' A supplier with its INYM operator number of type 2, as the supplier form records one.
   ''' </summary>
   Friend Shared Sub Proveedor(trs As SqlTransaction, numero As Integer, numero_operador As String)
      ' Operators go as a DataTable with a Byte TIPO and a String NUMERO_OPERADOR. One row of type
      ' 2 is added even when the number is empty.
      Dim operadores As New DataTable
      operadores.Columns.Add("TIPO", GetType(Byte))
      operadores.Columns.Add("NUMERO_OPERADOR", GetType(String))
      operadores.Rows.Add(CByte(2), numero_operador)
      ' Only the supplier number and operator number vary, and the name, tax and address data are
      ' fixed.
      oTABLA_PROVEEDORES.INSERT(trs, numero, "ROMERO HUGO", mTiposGeneral.TiposCondicionIvaEmpresasENUM.Monotributo, mTiposGeneral.TiposDocumentoENUM.CUIT, "20333333334", "",
                                "", "", "", "", "OBERA", "3360", 14S, "ARGENTINA", mTiposGeneral.TiposCondicionVentaENUM.CuentaCorriente, "", "", "", False, "", operadores)
   End Sub

   ''' <summary>A new database with the stock, supplier, raw material and ticket tables, supplier 7 and YV1 in warehouse 1.</summary>
   Private Shared Sub Base(nombre As String)
      BaseDatos.Nueva(nombre)
      mDB.REGISTRO_CUIT = 1
      BaseDatos.EnTransaccion(Sub(trs)
                                 oGT_META_DATOS.CREATE(trs, 0)
                                 oASIENTOS_STOCK.CREATE(trs)
                                 oASIENTOS_STOCK_ITEMS.CREATE(trs)
                                 oTABLA_PROVEEDORES.CREATE(trs)
                                 oTABLA_PROVEEDORES_OPERADOR_INYM.CREATE(trs)
                                 oTABLA_ITEMS_VENTA.CREATE(trs)
                                 oTABLA_ITEMS_VENTA_ALMACENES.CREATE(trs)
                                 oTIQUES_BASCULA_INICIAL.CREATE(trs)
                                 oTIQUES_BASCULA.CREATE(trs)
                                 ' Supplier 7 gets an empty operator number, ready for the tickets
                                 ' to name.
                                 Proveedor(trs, 7, "")
                                 ' YV1 is set up as raw material with a purchase price of 85, the
                                 ' price the tickets carry.
                                 MaestrosTests.MateriaPrima(trs, "YV1", 85D, #3/1/2023#)
                                 ' YV1 is placed in warehouse 1, the warehouse the tickets' stock
                                 ' goes to.
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 1, -1, -1, #1/1/2023#, Nothing)
                              End Sub)
   End Sub

   ''' <summary>
   ''' A crew cost with its date but no due date, as the first weighing hands on when the item's crew
   ''' cost has no expiry: the ticket is recorded and rewritten, the due date left empty.
   ''' </summary>
   <Fact>
   Public Sub Un_tique_de_compra_con_costo_de_cuadrillero_sin_vencimiento_se_graba_y_se_cambia()
      Base("ELVEDOR_TEST_TIQUES_CUADRILLERO")

      Dim registro As Integer
      ' The first pass inserts and the second rewrites the same registro, which is captured from
      ' the first pass.
      For Each nuevo In {True, False}
         BaseDatos.EnTransaccion(Sub(trs)
                                    If nuevo Then
                                       ' A crew cost of 12.5 per unit on 9500 gives 118750, and
                                       ' the due date is Date.MinValue.
                                       registro = oTIQUES_BASCULA.INSERT(trs, Date.Today, 1, 1, Module2.TiposProductorMateriaPrimaENUM.Proveedor, 7, "ROMERO HUGO", 2, "", "YV1", 15200D, 5700D, 0D, 9500D, 9500D,
                                                                         Date.Now, Date.Now, 85D, #3/1/2023#, Module2.TiposPrecioMateriaPrimaENUM.PRECIO_DE_COMPRA, "PEREZ", "AB123CD", "", "R-1",
                                                                         Module2.TiposCosechadorENUM.Cuadrillero, 9, "GOMEZ", 9500D * 85D, 0D, 0D, 12.5D, #3/5/2023#, Date.MinValue,
                                                                         Module2.TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE, 9500D * 12.5D, 0D, Integer.MinValue, "", 1, "", mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM.CONTROLA_FACTURACION)
                                    Else
                                       ' The rewrite moves the cost to 13, which gives 123500 on
                                       ' 9500, and moves its date on by one day, with the due date
                                       ' still Date.MinValue.
                                       oTIQUES_BASCULA.UPDATE(trs, registro, Date.Today, 1, 1, Module2.TiposProductorMateriaPrimaENUM.Proveedor, 7, "ROMERO HUGO", 2, "", "YV1", 15200D, 5700D, 0D, 9500D, 9500D,
                                                              Date.Now, Date.Now, 85D, #3/1/2023#, Module2.TiposPrecioMateriaPrimaENUM.PRECIO_DE_COMPRA, "PEREZ", "AB123CD", "", "R-1",
                                                              Module2.TiposCosechadorENUM.Cuadrillero, 9, "GOMEZ", 9500D * 85D, 0D, 0D, 13D, #3/6/2023#, Date.MinValue,
                                                              Module2.TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE, 9500D * 13D, 0D, Integer.MinValue, "", 1, "", mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM.CONTROLA_FACTURACION)
                                    End If
                                 End Sub)
         ' The ticket is read after each commit, on a separate connection.
         Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            cnn.Open()
            Using cmd As New SqlCommand("SELECT FECHA_COSTO_CUADRILLERO, FECHA_VENCE_COSTO_CUADRILLERO FROM TIQUES_BASCULA WHERE REGISTRO = @REGISTRO", cnn)
               cmd.Parameters.AddWithValue("@REGISTRO", registro)
               Using dr = cmd.ExecuteReader()
                  Assert.True(dr.Read())
                  Assert.Equal(If(nuevo, #3/5/2023#, #3/6/2023#), CDate(dr(0)))
                  ' Date.MinValue is stored as NULL, in the insert and the rewrite alike.
                  Assert.True(IsDBNull(dr(1)))
               End Using
            End Using
         End Using
      Next
      ' One ticket of 9500 remains after both passes, so the rewrite replaced the stock entry.
      Assert.Equal(9500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
   End Sub

   ''' <summary>
   ''' Two tickets, each settled by its own purchase invoice: the ticket list gives each one the date of
   ''' its settlement.
   ''' </summary>
   <Fact>
   Public Sub La_lista_de_tiques_da_a_cada_tique_la_fecha_de_su_liquidacion()
      ' Completa builds the whole database, so the purchase invoice tables exist without CREATE
      ' calls here.
      BaseDatos.Completa("ELVEDOR_TEST_TIQUES_LIQUIDADOS")
      mDB.REGISTRO_CUIT = 1
      Dim registros As New List(Of Integer)
      BaseDatos.EnTransaccion(Sub(trs)
                                 Proveedor(trs, 7, "")
                                 MaestrosTests.MateriaPrima(trs, "YV1", 85D, #3/1/2023#)
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 1, -1, -1, #1/1/2023#, Nothing)
                              End Sub)
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' Two tickets of 9500 and 9800 are recorded with no first
                                 ' weighing (Integer.MinValue).
                                 registros.Add(Compra(trs, 0, Integer.MinValue, 9500D))
                                 registros.Add(Compra(trs, 0, Integer.MinValue, 9800D))
                                 For i = 0 To 1
                                    ' Invoice i+1 is dated i days after the first, and each is
                                    ' linked to one ticket through REGISTRO_TIQUE_BASCULA.
                                    Using cmd As New SqlCommand("INSERT INTO COMPRAS_FACTURAS (REGISTRO_CUIT, REGISTRO, FECHA, ANULADO) VALUES (1, @REGISTRO, @FECHA, 0)", trs.Connection, trs)
                                       cmd.Parameters.AddWithValue("@REGISTRO", i + 1)
                                       cmd.Parameters.AddWithValue("@FECHA", #3/10/2023#.AddDays(i))
                                       cmd.ExecuteNonQuery()
                                    End Using
                                    Using cmd As New SqlCommand("INSERT INTO COMPRAS_FACTURAS_TIQUES_BASCULA (REGISTRO_CUIT, REGISTRO, RENGLON, REGISTRO_TIQUE_BASCULA) VALUES (1, @REGISTRO, 1, @REGISTRO_TIQUE_BASCULA)", trs.Connection, trs)
                                       cmd.Parameters.AddWithValue("@REGISTRO", i + 1)
                                       cmd.Parameters.AddWithValue("@REGISTRO_TIQUE_BASCULA", registros(i))
                                       cmd.ExecuteNonQuery()
                                    End Using
                                 Next
                              End Sub)

      Dim tiques As New DataTable
      ' oTIQUES_BASCULA.SQL is the list's query text. A company filter and an order are appended
      ' to it, so the text must end where a WHERE can follow. Ordering by registro puts the first
      ' ticket first.
      Using da As New SqlDataAdapter(oTIQUES_BASCULA.SQL & " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT ORDER BY TIQUES_BASCULA.REGISTRO", mDB.CADENA_CONEXION_SQLSERVER)
         da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
         da.Fill(tiques)
      End Using
      ' Two rows come back, so joining the invoices did not duplicate a ticket.
      Assert.Equal(2, tiques.Rows.Count)
      ' The first ticket takes the first invoice's date and the second ticket the next day's,
      ' rather than one date for both.
      Assert.Equal(#3/10/2023#, CDate(tiques.Rows(0)("FECHA_LIQUIDACION_COMPRA")))
      Assert.Equal(#3/11/2023#, CDate(tiques.Rows(1)("FECHA_LIQUIDACION_COMPRA")))
   End Sub

End Class
