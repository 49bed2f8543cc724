Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports ELVEDOR
Imports TelvoRo
Imports Xunit
Imports Tests.Dialogos

''' <summary>
''' Printing: each ticket and the purchases report open the report viewer (frmReportesViewerTique)
''' with what the program computed for them; the viewer is closed by Dialogos.
''' </summary>
Public Class ImpresionTests

   ''' <summary>The reports the viewer is opened with, in order; every dialog is closed.</summary>
   Private ReadOnly informes As New List(Of ReportDocument)

   Private Function Visor() As Dialogos
      Return New Dialogos(Sub(f)
                             If TypeOf f Is frmReportesViewerTique Then informes.Add(CType(Control(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(f, "crv").ReportSource, ReportDocument))
                             f.Close()
                          End Sub)
   End Function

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
