Imports System.Windows.Forms
Imports ELVEDOR
Imports TelvoRo
Imports ZenlaNix
Imports Xunit
Imports Tests.Dialogos

''' <summary>
''' A weighing station on a new database: the company YERBATERA SA (two copies of each ticket), its
''' scale 1 as this station's scale, and the user OPERADOR_A in SUPERVISORES, who sees "Tiques".
''' </summary>
Friend Module Estacion

   Public Sub Preparar(nombre As String)
      BaseDatos.Completa(nombre)
      BaseDatos.EnTransaccion(Sub(trs) oTABLA_CUITS.INSERT(trs, "YERBATERA SA", mTiposGeneral.TiposCondicionIvaEmpresasENUM.ResponsableInscripto, mTiposGeneral.TiposRegimenIngresosBrutosENUM.Local, "30711111114", "", "", Date.Today, "", "SAN MARTIN 100", "", "", "", "", "", "", "", "", "OBERA", "3360", 14, mTiposGeneral.TiposPersonaEnum.Juridica, "", "", "", "", "", "OP-77", "", ""))
      mDB.REGISTRO_CUIT = oTABLA_CUITS.SELECT_REGISTRO_CUIT("30711111114")
      BaseDatos.EnTransaccion(Sub(trs)
                                 oTABLA_BASCULAS.INSERT(trs, 1, "BASCULA 1", "RUTA 12 KM 4", "OBERA", "MISIONES")
                                 oSEGURIDAD_USUARIOS.INSERT_SEGURIDAD_USUARIOS(trs, "OPERADOR_A", "", "OPERADOR A", False)
                                 oSEGURIDAD_USUARIOS_GRUPOS.INSERT(trs, "OPERADOR_A", "SUPERVISORES")
                              End Sub)
      mDB.USUARIO = "OPERADOR_A"
      oConfiguracionPATHs.PATH_ACTUAL = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), nombre)).FullName
      oConfiguracionLocalBascula.Init()
      oConfiguracionLocalBascula.NUMERO_BASCULA = 1
   End Sub

End Module
