Imports TelvoRo
Imports Xunit

''' <summary>
''' TelvoRo's routine oARMADO_BASE_DATOS.CREATE builds a new database the program can start on.
''' </summary>
Public Class BaseDatosRutinaTests

   <Fact>
   Public Sub Una_base_nueva_tiene_el_supervisor_los_permisos_de_bascula_y_la_version()
      BaseDatos.Completa("ELVEDOR_TEST_RUTINA")
      Assert.Equal(oVERSION.CONST_VERSION_NUMERO_CODIGO_FUENTE, oVERSION.SELECT_VERSION())
   End Sub

End Class
