Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports ELVEDOR
Imports TelvoRo
Imports ZenlaNix
Imports Xunit
Imports Tests.Dialogos

''' <summary>
''' Printing: each ticket and the purchases report open the report viewer (frmReportesViewerTique)
''' with what the program computed for them; the viewer is closed by Dialogos.
''' </summary>
Public Class ImpresionTests
   Implements IDisposable

   ''' <summary>The reports the viewer is opened with, in order; every dialog is closed.</summary>
   Private ReadOnly informes As New List(Of ReportDocument)

   Private Function Visor() As Dialogos
      Return New Dialogos(Sub(f)
                             If TypeOf f Is frmReportesViewerTique Then informes.Add(CType(Control(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(f, "crv").ReportSource, ReportDocument))
                             f.Close()
                          End Sub)
   End Function

   Public Sub Dispose() Implements IDisposable.Dispose
      Estacion.Terminar()
   End Sub

   Private Shared Function Parametro(rd As ReportDocument, nombre As String) As Object
      Return rd.DataDefinition.ParameterFields.Single(Function(p) p.Name = nombre).CurrentValue
   End Function

   <Fact>
   Public Sub El_informe_de_compra_de_materia_prima_se_abre_con_las_fechas_y_la_empresa()
      Estacion.Preparar("ELVEDOR_TEST_IMPRESION_LISTADO")
      Using Visor()
         Dim f As New frmListados_movimientos_compras_materia_prima
         f.Show()
         Control(Of MaskedTextBox)(f, "txtFecha_desde").Text = "01/03/2023"
         Control(Of RadioButton)(f, "optResumido").Checked = True
         Control(Of MaskedTextBox)(f, "txtFecha_hasta").Text = "31/03/2023"
         Pulsar(f, "cmdImprimir")
         f.Close()
      End Using
      Dim rd = informes.Single()
      Assert.IsType(Of cListados_movimientos_compras_tiques_materia_prima_por_fecha_resumido)(rd)
      Assert.Equal(#3/1/2023#, Parametro(rd, "FECHA_DESDE"))
      Assert.Equal(#3/31/2023#, Parametro(rd, "FECHA_HASTA"))
      Assert.Equal("YERBATERA SA", Parametro(rd, "NOMBRE_EMPRESA"))
      Assert.Equal("30711111114", Parametro(rd, "CUIT_EMPRESA"))
      Assert.Equal(mDB.REGISTRO_CUIT, Parametro(rd, "REGISTRO_CUIT"))
   End Sub

End Class

''' <summary>
''' A weighing station on a new database: the company YERBATERA SA (two copies of each ticket), its
''' scale 1 as this station's scale, and the user OPERADOR_A in SUPERVISORES, who sees the "Tiques" menu.
''' </summary>
Partial Friend Class Estacion

   Private Shared cultura As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

   ''' <summary>Gives the test thread back the culture it had.</summary>
   Public Shared Sub Terminar()
      Threading.Thread.CurrentThread.CurrentCulture = cultura
   End Sub

   Public Shared Sub Preparar(nombre As String)
      ' The station works in Argentina: its forms read dates as dd/MM/yyyy and amounts with a decimal comma.
      Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-AR")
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


End Class
