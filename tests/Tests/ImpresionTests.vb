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

   Private menu As frmMenu

   ''' <summary>leer, if given, reads each report while the viewer shows it (printing closes it after).</summary>
   Private Function Visor(Optional leer As Action(Of ReportDocument) = Nothing) As Dialogos
      Return New Dialogos(Sub(f)
                             If TypeOf f Is frmReportesViewerTique Then informes.Add(CType(Control(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(f, "crv").ReportSource, ReportDocument))
                             If TypeOf f Is frmReportesViewerTique AndAlso leer IsNot Nothing Then leer(informes.Last())
                             f.Close()
                          End Sub)
   End Function

   Public Sub Dispose() Implements IDisposable.Dispose
      If menu IsNot Nothing Then menu.Dispose()
   End Sub

   Private Shared Function Parametro(rd As ReportDocument, nombre As String) As Object
      Return rd.DataDefinition.ParameterFields.Single(Function(p) p.Name = nombre).CurrentValue
   End Function

   ''' <summary>The rows of the report's COPIAS table, each as REGISTRO_CUIT, REGISTRO, COPIA.</summary>
   Private Shared Function Copias(rd As ReportDocument) As Object()()
      Return CType(rd.Database.Tables("COPIAS").DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) New Object() {r("REGISTRO_CUIT"), r("REGISTRO"), r("COPIA")}).ToArray()
   End Function

   <Fact>
   Public Sub El_informe_de_compra_de_materia_prima_se_abre_con_las_fechas_y_la_empresa()
      Estacion.Preparar("ELVEDOR_TEST_IMPRESION_LISTADO")
      Using Visor()
         Dim f = Estacion.Abrir(menu, "CompraDeMateriaPrimaToolStripMenuItem")
         Control(Of MaskedTextBox)(f, "txtFecha_desde").Text = "01/03/2023"
         Control(Of RadioButton)(f, "optResumido").Checked = True
         Control(Of MaskedTextBox)(f, "txtFecha_hasta").Text = "31/03/2023"
         Pulsar(f, "cmdImprimir")
      End Using
      Dim rd = informes.Single()
      Assert.IsType(Of cListados_movimientos_compras_tiques_materia_prima_por_fecha_resumido)(rd)
      Assert.Equal(#3/1/2023#, Parametro(rd, "FECHA_DESDE"))
      Assert.Equal(#3/31/2023#, Parametro(rd, "FECHA_HASTA"))
      Assert.Equal("YERBATERA SA", Parametro(rd, "NOMBRE_EMPRESA"))
      Assert.Equal("30711111114", Parametro(rd, "CUIT_EMPRESA"))
      Assert.Equal(mDB.REGISTRO_CUIT, Parametro(rd, "REGISTRO_CUIT"))
   End Sub

   ''' <summary>
   ''' The three-copy layout: each copy reads the ticket of that registro from the station's database.
   ''' </summary>
   <Fact>
   Public Sub Un_tique_de_compra_se_imprime_en_tres_copias_del_tique_de_la_base()
      Estacion.Compras("ELVEDOR_TEST_IMPRESION_COMPRA")
      Dim registro = Estacion.Tique(Date.Today, 1, 9500D)
      Dim vistas As New List(Of Object())
      Using Visor(Sub(r) vistas.AddRange(r.Subreports.Select(Function(s) New Object() {s.Key, Copias(s.Value), s.Value.DataSourceConnections(0).DatabaseName})))
         oImprimirTique.Imprimir(registro)
      End Using
      Dim rd = informes.Single()
      Assert.IsType(Of crTique_bascula_formato2_triplicado)(rd)
      Assert.Equal({"TIQUE1", "TIQUE2", "TIQUE3"}, vistas.Select(Function(v) v(0)))
      For Each v In vistas
         Assert.Equal({New Object() {mDB.REGISTRO_CUIT, registro, CByte(0)}}, CType(v(1), Object()()))
         Assert.Equal(mDB.NOMBRE_BASE_DATOS, v(2))
      Next
      ' Once the viewer is closed the report is closed too: it holds no subreports any more.
      Assert.Empty(rd.Subreports)
   End Sub

   <Fact>
   Public Sub Un_tique_interno_se_imprime_con_la_empresa_la_bascula_y_las_copias()
      Estacion.Compras("ELVEDOR_TEST_IMPRESION_INTERNO")
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oTIQUES_BASCULA_INTERNOS.INSERT(trs, Date.Today, 1, 1, "YV1", Module2.TiposDestinoTiqueBasculaENUM.OTRO_DESTINO, 0, "", "YV1", 15200D, 5700D, 0D, 9500D, Date.Now, Date.Now,
                                                                                   "PEREZ", "AB123CD", "", "R-1", "", Module2.TiposProcedenciaTiqueBasculaENUM.Almacen, 1, "SECADERO", "", 0, 0))
      Dim copiasVistas As Object()() = Nothing, parametros As Object() = Nothing
      Using Visor(Sub(r)
                     copiasVistas = Copias(r)
                     parametros = {"REGISTRO_CUIT", "REGISTRO", "NOMBRE_EMPRESA", "CUIT_EMPRESA", "DIRECCION", "LOCALIDAD_PROVINCIA"}.Select(Function(n) Parametro(r, n)).ToArray()
                  End Sub)
         oImprimirTiqueInterno.Imprimir(registro)
      End Using
      Dim rd = informes.Single()
      Assert.IsType(Of crTique_bascula_interno)(rd)
      Assert.Equal({New Object() {mDB.REGISTRO_CUIT, registro, CByte(1)}, New Object() {mDB.REGISTRO_CUIT, registro, CByte(2)}}, copiasVistas)
      Assert.Equal({CObj(mDB.REGISTRO_CUIT), registro, "YERBATERA SA", "30711111114", "RUTA 12 KM 4", "OBERA - MISIONES"}, parametros)
      Assert.Equal(mDB.NOMBRE_BASE_DATOS, rd.DataSourceConnections(0).DatabaseName)
      ' Once the viewer is closed the report is closed too: it holds no data tables any more.
      Assert.Empty(rd.Database.Tables)
   End Sub

End Class

''' <summary>
''' A weighing station on a new database: the company YERBATERA SA (two copies of each ticket), its
''' scale 1 as this station's scale, and the user OPERADOR_A in SUPERVISORES, who sees the "Tiques" menu.
''' </summary>
Partial Friend Class Estacion

   Public Shared Sub Preparar(nombre As String)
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
