Imports System.Xml.Linq
Imports ZenlaNix
Imports Xunit

''' <summary>
''' The local XML settings of ZenlaNix: each class creates its file under oConfiguracionPATHs.PATH_ACTUAL,
''' upgrades an older one and reads back what Grabar wrote.
''' </summary>
Public Class ConfiguracionTests

   ''' <summary>
   ''' Each test gets an empty folder with a GUID name and makes it the shared settings path, so no
   ''' file left by another test is read; the assembly runs tests one at a time, so the shared path
   ''' never changes under a running test.
   ''' </summary>
   Private Shared Function CarpetaNueva() As String
      Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "elvedor-conf-" & Guid.NewGuid().ToString("N"))
      IO.Directory.CreateDirectory(carpeta)
      oConfiguracionPATHs.PATH_ACTUAL = carpeta
      Return carpeta
   End Function

   ''' <summary>Loads a settings file, lets the test change it and saves it.</summary>
   Private Shared Sub Cambiar(archivo As String, cambio As Action(Of XDocument))
      ' Single throws unless exactly one file in the settings folder ends with that name.
      Dim ruta = IO.Directory.GetFiles(oConfiguracionPATHs.PATH_ACTUAL).Single(Function(f) f.EndsWith(archivo))
      Dim x = XDocument.Load(ruta)
      cambio(x)
      ' XDocument.ToString writes no XML declaration, unlike the file Migrar3 writes.
      IO.File.WriteAllText(ruta, x.ToString())
   End Sub

   <Fact>
   Public Sub Un_puesto_nuevo_no_tiene_numero_de_bascula()
      CarpetaNueva()
      ' Init on an empty folder creates the file with its defaults: no scale number, shown as
      ' Short.MinValue, and an empty server.
      oConfiguracionLocalBascula.Init()
      Assert.Equal(Short.MinValue, oConfiguracionLocalBascula.NUMERO_BASCULA)
      Assert.Equal("", oConfiguracionLocalBascula.SERVIDOR_SQLSERVER)
   End Sub

   <Fact>
   Public Sub Lo_grabado_del_puesto_se_lee_en_el_proximo_inicio()
      CarpetaNueva()
      oConfiguracionLocalBascula.Init()
      oConfiguracionLocalBascula.SERVIDOR_SQLSERVER = "localhost"
      oConfiguracionLocalBascula.INSTANCIA_SQLSERVER = "SQLEXPRESS"
      oConfiguracionLocalBascula.LOGIN_NAME_SQLSERVER = "sa"
      oConfiguracionLocalBascula.PASSWORD_SQLSERVER = "Clave.1"
      oConfiguracionLocalBascula.NOMBRE_BASE_DATOS = "GT"
      oConfiguracionLocalBascula.CUIT = "20123456786"
      oConfiguracionLocalBascula.NUMERO_BASCULA = 2
      oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE = True
      oConfiguracionLocalBascula.PEDIR_NUMERO_BASCULA = True
      ' The Init below re-reads the file that Grabar writes here.
      oConfiguracionLocalBascula.Grabar()

      oConfiguracionLocalBascula.Init()
      ' All nine values are joined into one string, with the Booleans as True or False, so a
      ' single assert shows any mismatch.
      Assert.Equal("localhost\SQLEXPRESS sa Clave.1 GT 20123456786 2 True True",
                   String.Join(" ", oConfiguracionLocalBascula.SERVIDOR_SQLSERVER & "\" & oConfiguracionLocalBascula.INSTANCIA_SQLSERVER,
                               oConfiguracionLocalBascula.LOGIN_NAME_SQLSERVER, oConfiguracionLocalBascula.PASSWORD_SQLSERVER,
                               oConfiguracionLocalBascula.NOMBRE_BASE_DATOS, oConfiguracionLocalBascula.CUIT, oConfiguracionLocalBascula.NUMERO_BASCULA,
                               oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE, oConfiguracionLocalBascula.PEDIR_NUMERO_BASCULA))
      ' The password must not appear as plain text in the file, and Single also checks that the
      ' station's settings are a single file.
      Assert.DoesNotContain("Clave.1", IO.File.ReadAllText(IO.Directory.GetFiles(oConfiguracionPATHs.PATH_ACTUAL).Single()))
   End Sub

   <Fact>
   Public Sub La_configuracion_de_la_pc_se_crea_se_actualiza_y_se_lee()
      CarpetaNueva()
      oConfiguracionLocal.Init()
      ' A newly created file is at version 30.
      Assert.Equal(30, oConfiguracionLocal.VERSION)
      oConfiguracionLocal.SERVIDOR_SQLSERVER = "srv"
      oConfiguracionLocal.PASSWORD_SQLSERVER = "Clave.2"
      oConfiguracionLocal.Grabar()

      ' A version 21 file: no central-server copy yet, none of the later elements.
      Cambiar("CONFIGURACION.XML", Sub(x)
                                      ' Lowers the version to 21 and removes the later elements,
                                      ' so the next Init has to upgrade the file.
                                      x.Root.Element("VERSION").Value = "21"
                                      For Each n In {"INICIAR_TIQUEADORA_MAXIMIZADO", "INICIAR_MENU_TIQUEADORA", "VENTANA_INICIO", "TIPO_CONTROL_RTC", "NOVEDADES_VERSION",
                                                     "INFORMAR_ACTUALIZACION_DISPONIBLE", "VERSION_ACTUALIZACION_INFORMADA", "COMMAND_TIMEOUT", "USUARIO", "PANTALLA_INICIAL", "REGISTRO_CUIT"}
                                         x.Root.Elements(n).Remove()
                                      Next
                                   End Sub)
      oConfiguracionLocal.Init()
      Assert.Equal(30, oConfiguracionLocal.VERSION)
      ' The upgrade fills the central server and password from the ordinary ones saved above, srv
      ' and Clave.2, and gives COMMAND_TIMEOUT 180.
      Assert.Equal("srv", oConfiguracionLocal.SERVIDOR_SQLSERVER_CENTRAL)
      Assert.Equal("Clave.2", oConfiguracionLocal.PASSWORD_SQLSERVER_CENTRAL)
      Assert.Equal(180, oConfiguracionLocal.COMMAND_TIMEOUT)

      oConfiguracionLocal.USUARIO = "OPERADOR_A"
      oConfiguracionLocal.Grabar()
      oConfiguracionLocal.Init()
      ' USUARIO, one of the elements the upgrade restored, survives a Grabar and Init round trip.
      Assert.Equal("OPERADOR_A", oConfiguracionLocal.USUARIO)
   End Sub

   <Fact>
   Public Sub La_configuracion_de_la_empresa_se_crea_se_actualiza_y_se_lee()
      CarpetaNueva()
      ' Company 3 gets its own file, CONFIGURACION_3.XML, created at version 42.
      oConfiguracionLocalEmpresa.Init(3)
      Assert.Equal(42, oConfiguracionLocalEmpresa.VERSION)

      ' A version 25 file still holds the point of sale of the till under its old name.
      Cambiar("CONFIGURACION_3.XML", Sub(x)
                                        x.Root.Element("VERSION").Value = "25"
                                        For Each n In {"PUNTO_VENTA_CAJA_TIQUE", "PUNTO_VENTA_CAJA_FACTURA_ELECTRONICA", "TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA"}
                                           x.Root.Elements(n).Remove()
                                        Next
                                        ' PUNTO_VENTA_TIQUE is the older name, here holding point
                                        ' of sale 4.
                                        x.Root.Add(New XElement("PUNTO_VENTA_TIQUE", "4"))
                                     End Sub)
      oConfiguracionLocalEmpresa.Init(3)
      Assert.Equal(42, oConfiguracionLocalEmpresa.VERSION)
      ' The upgrade carries the 4 from PUNTO_VENTA_TIQUE into PUNTO_VENTA_CAJA_TIQUE and sets the
      ' initial voucher type to Tique.
      Assert.Equal(4, oConfiguracionLocalEmpresa.PUNTO_VENTA_CAJA_TIQUE)
      Assert.Equal(TelvoRo.mTiposGeneral.TiposComprobanteENUM.Tique, oConfiguracionLocalEmpresa.TIPO_COMPROBANTE_INICIAL_PUNTO_VENTA)

      oConfiguracionLocalEmpresa.NUMERO_CAJA = 7
      oConfiguracionLocalEmpresa.Grabar()
      oConfiguracionLocalEmpresa.Init(3)
      ' NUMERO_CAJA is a Short, hence 7S.
      Assert.Equal(7S, oConfiguracionLocalEmpresa.NUMERO_CAJA)
   End Sub

   ''' <summary>A file written by Migrar3 (version 3, with an XML declaration) is brought up to date at the next start.</summary>
   <Fact>
   Public Sub La_configuracion_de_la_pc_migrada_a_la_version_3_se_actualiza()
      Dim carpeta = CarpetaNueva()
      oConfiguracionLocal.Init()
      oConfiguracionLocal.SERVIDOR_SQLSERVER = "srv"
      ' Migrar3 is given the folder that holds the current file.
      oConfiguracionLocal.Migrar3(carpeta)
      oConfiguracionLocal.Init()
      Assert.Equal(30, oConfiguracionLocal.VERSION)
      Assert.Equal("srv", oConfiguracionLocal.SERVIDOR_SQLSERVER)
      ' This test never sets a login, yet sa is expected after the upgrade.
      Assert.Equal("sa", oConfiguracionLocal.LOGIN_NAME_SQLSERVER)
   End Sub

End Class
