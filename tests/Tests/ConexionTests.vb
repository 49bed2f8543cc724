Imports System.Data.SqlClient
Imports TelvoRo
Imports Xunit

''' <summary>
''' The program's connection (mDB) on the SQL Server stand-in: a table class's CREATE, INSERT and
''' SELECT run through it, and a wrong password is refused on Open.
''' </summary>
Public Class ConexionTests

   <Fact>
   Public Sub Una_bascula_grabada_se_lee_por_su_numero()
      BaseDatos.Nueva("ELVEDOR_TEST_CONEXION")
      mDB.REGISTRO_CUIT = 1
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_BASCULAS.CREATE(trs)
                                 oTABLA_BASCULAS.INSERT(trs, 3, "Báscula 3", "Ruta 12 km 4", "Oberá", "Misiones")
                              End Sub)
      Assert.Equal("Ruta 12 km 4", oTABLA_BASCULAS.SELECT_DIRECCION(3))
      Assert.Equal(1, oTABLA_BASCULAS.SELECT_COUNT())
   End Sub

   <Fact>
   Public Sub Una_contrasenia_equivocada_no_abre_la_conexion()
      BaseDatos.Nueva("ELVEDOR_TEST_CONEXION2")
      mDB.ParametrosConexionBaseDatos(BaseDatos.SERVIDOR, "", BaseDatos.LOGIN, BaseDatos.PASSWORD & "x", "ELVEDOR_TEST_CONEXION2")
      Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         Assert.Throws(Of SqlException)(Sub() cnn.Open())
      End Using
   End Sub

End Class
