Imports System.Data.SqlClient
Imports TelvoRo
Imports Xunit

''' <summary>
''' Scale tickets through TelvoRo, each in one transaction as the weighing forms run them.
''' </summary>
Public Class TiquesBasculaTests

   ''' <summary>
   ''' A first weighing on its own is saved, changed, annulled and restored, each step in its own
   ''' transaction and read back after it.
   ''' </summary>
   <Fact>
   Public Sub Un_primer_pesaje_se_graba_cambia_anula_y_restablece()
      BaseDatos.Nueva("ELVEDOR_TEST_TIQUES_INICIAL")
      mDB.REGISTRO_CUIT = 1
      ' The new database gets only these two tables before the first weighing is saved.
      BaseDatos.EnTransaccion(Sub(trs)
                                 oASIENTOS_STOCK.CREATE(trs)
                                 oTIQUES_BASCULA_INICIAL.CREATE(trs)
                              End Sub)

      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oTIQUES_BASCULA_INICIAL.INSERT(trs, Date.Today, 1, "YV1", 15200D, Date.Now, "PEREZ", "AB123CD", "", "R-1", ""))
      Assert.Equal(15200D, oTIQUES_BASCULA_INICIAL.SELECT_PESO(registro))

      ' UPDATE rewrites the ticket found by REGISTRO: the weight 15200 becomes 15800 and the
      ' delivery note R-1 becomes R-2.
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA_INICIAL.UPDATE(trs, registro, Date.Today, 1, "YV1", 15800D, Date.Now, "PEREZ", "AB123CD", "", "R-2", ""))
      Assert.Equal(15800D, oTIQUES_BASCULA_INICIAL.SELECT_PESO(registro))
      Assert.Equal("R-2", oTIQUES_BASCULA_INICIAL.SELECT_NUMERO_REMITO(registro))

      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA_INICIAL.UPDATE_ANULAR(trs, registro, "ANULADO"))
      Assert.True(oTIQUES_BASCULA_INICIAL.SELECT_ANULADO(registro))

      ' Reverting takes an empty reason and clears the flag that the annulment set.
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA_INICIAL.UPDATE_REVERTIR_ANULAR(trs, registro, ""))
      Assert.False(oTIQUES_BASCULA_INICIAL.SELECT_ANULADO(registro))
   End Sub

End Class
