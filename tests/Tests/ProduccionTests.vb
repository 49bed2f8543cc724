Imports TelvoRo
Imports Xunit

''' <summary>
''' Production and provisions through TelvoRo's classes on a database built by the routine.
''' </summary>
Public Class ProduccionTests

   ''' <summary>
   ''' An order is saved with 8, updated to 10 in the same transaction, and then has its
   ''' requirements worked out from the product structure.
   ''' </summary>
   <Fact>
   Public Sub Una_orden_de_produccion_se_graba_cambia_y_calcula_sus_requerimientos()
      BaseDatos.Completa("ELVEDOR_TEST_ORDENES_PRODUCCION")
      mDB.REGISTRO_CUIT = 1
      Dim ds As New DataSetORDENES_PRODUCCION
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 ' One unit of P1 takes 2.5 of MP1, the ratio the requirement
                                 ' below is multiplied by.
                                 oTABLA_ITEMS_VENTA_ESTRUCTURA.INSERT(trs, "P1", "MP1", 2.5D)
                                 registro = oORDENES_PRODUCCION.INSERT(trs, #3/1/2024#, 1, 7, "P1", "PRODUCTO", "KG", 8D, #3/1/2024#, #3/10/2024#, "", ds)
                                 oORDENES_PRODUCCION.UPDATE(trs, registro, #3/1/2024#, 1, 7, "P1", "PRODUCTO", "KG", 10D, #3/1/2024#, #3/10/2024#, "URGENTE", ds)
                              End Sub)
      ' The 1 and 7 given to INSERT come back zero-padded to five and eight digits.
      Assert.Equal("00001 - 00000007", oORDENES_PRODUCCION.SELECT_NUMERO_COMPROBANTE(registro))
      Assert.Equal("URGENTE", oORDENES_PRODUCCION.SELECT_OBSERVACIONES(registro))
      ' Summing March returns 10, not 18, so UPDATE replaced the order's quantity instead of
      ' adding a second order.
      Assert.Equal(10D, oORDENES_PRODUCCION.SELECT_CANTIDAD_ORDENES("P1", #3/1/2024#, #3/31/2024#))

      ' Requirements are written into ds: 10 units of P1 at 2.5 MP1 each give the 25 checked
      ' below.
      oORDENES_PRODUCCION.CACULAR_ORDENES_PRODUCCION_ITEMS("P1", 10D, #3/5/2024#, ds)
      Dim requerimiento = ds.ORDENES_PRODUCCION_REQUERIMIENTOS(0)
      Assert.Equal("MP1", requerimiento.CODIGO)
      Assert.Equal(25D, requerimiento.CANTIDAD)
   End Sub

End Class
