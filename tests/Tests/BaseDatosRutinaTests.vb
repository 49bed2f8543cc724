Imports TelvoRo
Imports Xunit

''' <summary>
''' TelvoRo's routine oARMADO_BASE_DATOS.CREATE builds a new database the program can start on.
''' </summary>
Public Class BaseDatosRutinaTests

   <Fact>
   Public Sub Una_base_nueva_tiene_el_supervisor_los_permisos_de_bascula_y_la_version()
      ' Completa drops any database of this name, rebuilds it with the routine and leaves mDB
      ' pointed at it, so every check below reads the freshly built tables.
      BaseDatos.Completa("ELVEDOR_TEST_RUTINA")
      Assert.True(oSEGURIDAD_USUARIOS.SELECT_SEGURIDAD_USUARIOS_PROTEGIDO("SUPERVISOR"))
      Assert.True(oSEGURIDAD_USUARIOS_GRUPOS.EXISTE("SUPERVISOR", "SUPERVISORES"))
      Assert.True(oSEGURIDAD_PERMISOS.INGRESO("SUPERVISORES", "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA"))
      Assert.True(oSEGURIDAD_PERMISOS.AGREGAR("SUPERVISORES", "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA"))
      Assert.True(oSEGURIDAD_PERMISOS.IMPRIMIR("SUPERVISORES", "BASCULA", "LISTADOS", "LISTADO DE TIQUES DE BASCULA POR MATERIA PRIMA"))
      ' The version row written by the routine must equal the constant compiled into TelvoRo.
      Assert.Equal(oVERSION.CONST_VERSION_NUMERO_CODIGO_FUENTE, oVERSION.SELECT_VERSION())
   End Sub

End Class
