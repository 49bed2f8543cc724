Imports System.Windows.Forms
Imports TelvoRo
Imports Xunit
Imports Tests.Dialogos

''' <summary>
''' ELVEDOR's start, Module1.Sub Main, as the program runs it: ELVEDOR.exe executed in an application
''' domain of its own, the dialogs it opens answered by Dialogos and the main window closed once it is
''' shown. The program folder is the test runner's, so its PATH_CONFIGURACION.XML names a new folder
''' for the station's files while the test runs.
''' </summary>
Public Class ArranqueTests

   ''' <summary>A database built by the routine, with a company and scale 1.</summary>
   Public Shared Sub BaseConEmpresa(nombre As String)
      If Environment.GetEnvironmentVariable("FENIX_SUPERVISOR_PASSWORD") Is Nothing Then Environment.SetEnvironmentVariable("FENIX_SUPERVISOR_PASSWORD", "Instalador.1")
      BaseDatos.Completa(nombre)
      BaseDatos.EnTransaccion(Sub(trs)
                                 mDB.REGISTRO_CUIT = oTABLA_CUITS.INSERT(trs, "EMPRESA DE PRUEBA", mTiposGeneral.TiposCondicionIvaEmpresasENUM.ResponsableInscripto, mTiposGeneral.TiposRegimenIngresosBrutosENUM.Local,
                                                                         "20111111112", "", "", Date.Today, "", "", "", "", "", "", "", "", "", "", "", "", 0, mTiposGeneral.TiposPersonaEnum.Juridica,
                                                                         "", "", "", "", "", "", "", "")
                                 oTABLA_BASCULAS.INSERT(trs, 1, "BASCULA 1", "", "", "")
                              End Sub)
   End Sub

   ''' <summary>
   ''' A new, empty folder for the station's settings, named in the program folder's
   ''' PATH_CONFIGURACION.XML; the caller deletes that file when done.
   ''' </summary>
   Public Shared Function CarpetaPuesto() As String
      Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "elvedor-puesto-" & Guid.NewGuid().ToString("N"))
      IO.Directory.CreateDirectory(carpeta)
      IO.File.WriteAllText(IO.Path.Combine(Application.StartupPath, "PATH_CONFIGURACION.XML"),
                           "<CONFIGURACION><VERSION>2</VERSION><PATHS><PATH>" & carpeta & "</PATH></PATHS></CONFIGURACION>")
      Return carpeta
   End Function

   ''' <summary>Runs ELVEDOR.exe in a new application domain; see Puesto.Iniciar.</summary>
   Public Shared Function Iniciar() As String()
      Dim dominio = AppDomain.CreateDomain("ELVEDOR", Nothing, AppDomain.CurrentDomain.SetupInformation)
      Try
         Dim puesto = CType(dominio.CreateInstanceAndUnwrap(GetType(Puesto).Assembly.FullName, GetType(Puesto).FullName), Puesto)
         Return puesto.Iniciar(BaseDatos.SERVIDOR, BaseDatos.LOGIN, BaseDatos.PASSWORD, mDB.NOMBRE_BASE_DATOS)
      Finally
         AppDomain.Unload(dominio)
      End Try
   End Function

   <Fact>
   Public Sub Un_puesto_nuevo_pide_base_de_datos_empresa_y_bascula_y_el_siguiente_inicio_va_al_login()
      BaseConEmpresa("ELVEDOR_TEST_ARRANQUE")
      Dim carpeta = CarpetaPuesto()
      Try
         Assert.Equal({"frmBase_datos_buscar", "frmLogin", "frmBuscarCuit", "frmParametros_numero_bascula", "frmBuscar_bascula",
                       BaseDatos.SERVIDOR & "\ (ELVEDOR_TEST_ARRANQUE) | VER: " & Format(oVERSION.CONST_VERSION_NUMERO_CODIGO_FUENTE, "000000") & " | EMPRESA DE PRUEBA | SUPERVISOR"},
                      Iniciar())
         Assert.Equal("frmLogin", Iniciar().First())

         Dim bascula = XDocument.Load(IO.Path.Combine(carpeta, "BASCULA.XML")).Root
         Assert.Equal({"20111111112", "1", "True"}, {bascula.Element("CUIT").Value, bascula.Element("NUMERO_BASCULA").Value, bascula.Element("PEDIR_FECHA_TIQUE").Value})
      Finally
         IO.File.Delete(IO.Path.Combine(Application.StartupPath, "PATH_CONFIGURACION.XML"))
      End Try
   End Sub

   <Fact>
   Public Sub El_numero_de_bascula_se_elige_con_su_busqueda_y_se_muestra_de_nuevo()
      BaseConEmpresa("ELVEDOR_TEST_NUMERO_BASCULA")
      ZenlaNix.oConfiguracionPATHs.PATH_ACTUAL = CarpetaPuesto()
      IO.File.Delete(IO.Path.Combine(Application.StartupPath, "PATH_CONFIGURACION.XML"))
      ZenlaNix.oConfiguracionLocalBascula.Init()
      Dim mostrado = ""
      Using d As New Dialogos(Sub(f)
                                 If TypeOf f Is ELVEDOR.frmBuscar_bascula Then Aceptar(f) : Exit Sub
                                 mostrado = Control(Of Label)(f, "txtNumero_bascula").Text & " " & Control(Of Label)(f, "txtDescripcion").Text
                                 f.BeginInvoke(Sub()
                                                  Pulsar(f, "cmdBuscar")
                                                  Control(Of CheckBox)(f, "chkPedir_numero_bascula").Checked = True
                                                  Pulsar(f, "cmdAplicar")
                                               End Sub)
                              End Sub)
         Dim dialogo As New ELVEDOR.frmParametros_numero_bascula
         dialogo.ShowDialog()
         Assert.False(dialogo.CANCELADO)
         dialogo = New ELVEDOR.frmParametros_numero_bascula
         dialogo.ShowDialog()
         Assert.Equal({"El registro ha sido grabado.", "El registro ha sido grabado."}, d.Mensajes)
      End Using
      Assert.Equal("1 BASCULA 1", mostrado)
      ZenlaNix.oConfiguracionLocalBascula.Init()
      Assert.Equal(1S, ZenlaNix.oConfiguracionLocalBascula.NUMERO_BASCULA)
      Assert.True(ZenlaNix.oConfiguracionLocalBascula.PEDIR_NUMERO_BASCULA)
   End Sub

   ''' <summary>With two folders named and none chosen yet, the start asks for the folder; the first is taken.</summary>
   <Fact>
   Public Sub Con_dos_carpetas_el_inicio_pide_elegir_la_carpeta()
      BaseConEmpresa("ELVEDOR_TEST_ARRANQUE_CARPETAS")
      Dim carpeta = CarpetaPuesto()
      Try
         IO.File.WriteAllText(IO.Path.Combine(Application.StartupPath, "PATH_CONFIGURACION.XML"),
                              "<CONFIGURACION><VERSION>2</VERSION><PATHS><PATH>" & carpeta & "</PATH><PATH>" & carpeta & "-OTRA</PATH></PATHS></CONFIGURACION>")
         Assert.Equal({"frmPaths", "frmBase_datos_buscar"}, Iniciar().Take(2))
         Assert.True(IO.File.Exists(IO.Path.Combine(carpeta, "CONFIGURACION.XML")))
      Finally
         IO.File.Delete(IO.Path.Combine(Application.StartupPath, "PATH_CONFIGURACION.XML"))
      End Try
   End Sub

End Class

''' <summary>
''' The station, run inside its own application domain: Iniciar executes ELVEDOR.exe (Sub Main) and
''' answers its dialogs as a new user does; it gives back the names of the dialogs in the order they
''' opened and, last, the texts of the main window's status bar.
''' </summary>
Public Class Puesto
   Inherits MarshalByRefObject

   Public Function Iniciar(servidor As String, login As String, password As String, base As String) As String()
      Dim vistos As New List(Of String)
      Dim reloj As New Timer With {.Interval = 100}
      AddHandler reloj.Tick, Sub()
                                Dim menu = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Name = "frmMenu" AndAlso f.Visible)
                                If menu Is Nothing Then Exit Sub
                                reloj.Stop()
                                vistos.Add(String.Join(" | ", menu.Controls.OfType(Of StatusStrip).Single().Items.Cast(Of ToolStripItem).Select(Function(i) i.Text.Trim()).Where(Function(t) t <> "" AndAlso Not t.StartsWith("ESC"))))
                                menu.Close()
                             End Sub
      reloj.Start()
      Using d As New Dialogos(Sub(f)
                                 vistos.Add(f.Name)
                                 Select Case f.Name
                                    Case "frmBase_datos_buscar"
                                       Aceptar(f, "txtServidor", servidor, "txtInstancia", "", "txtLogin_name", login, "txtPassword", password, "txtNombre_base_datos", base)
                                    Case "frmLogin"
                                       Aceptar(f, "txtUsuario", "SUPERVISOR", "txtPassword", Fenix_Mensajes_Pantalla_GT.mensajeBox.SUPERVISOR)
                                    Case "frmParametros_numero_bascula"
                                       ' Its search opens another dialog, so it is pressed once this answer is over.
                                       f.BeginInvoke(Sub()
                                                        Pulsar(f, "cmdBuscar")
                                                        Control(Of CheckBox)(f, "chkPedir_fecha_tique").Checked = True
                                                        Pulsar(f, "cmdAplicar")
                                                     End Sub)
                                    Case Else
                                       Aceptar(f)
                                 End Select
                              End Sub)
         AppDomain.CurrentDomain.ExecuteAssembly(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ELVEDOR.exe"))
      End Using
      reloj.Dispose()
      Return vistos.ToArray()
   End Function

End Class
