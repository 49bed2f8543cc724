Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports ELVEDOR
Imports TelvoRo
Imports ZenlaNix
Imports Xunit
Imports Tests.Dialogos

''' <summary>
''' "Pesaje" (frmMovimientos_basucla_pesaje_inicial) opened from frmMenu by OPERADOR_A on a station
''' that asks the ticket date (Estacion). The licence refuses today, so the weighings take the last
''' date it accepts in the date dialog. Dialogs are answered by Dialogos; the viewer is closed.
''' </summary>
Public Class PesajeTests
   Implements IDisposable

   Private Shared ReadOnly FECHA As Date = oLicenciaGT.CONST_FECHA_VENCE_NO_HK

   ''' <summary>Reports the viewer was opened with.</summary>
   Private ReadOnly informes As New List(Of ReportDocument)
   Private menu As frmMenu
   Private ReadOnly cultura As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture

   ''' <summary>The main window closes, and with it the desk (a default instance the next test makes anew).</summary>
   Public Sub Dispose() Implements IDisposable.Dispose
      menu?.Close()
      Threading.Thread.CurrentThread.CurrentCulture = cultura
   End Sub

   ''' <summary>
   ''' The station with raw material YV1 (kept by lot), supplier 7, crew leader 3 at 2 a kilo for
   ''' YV1 and supplier 7, warehouses 1 and 2 for YV1, and the menu's "Pesaje" open, in the user's culture.
   ''' </summary>
   Private Function Abrir(nombre As String) As frmMovimientos_basucla_pesaje_inicial
      Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("es-AR")
      Estacion.Preparar(nombre)
      oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE = True
      BaseDatos.EnTransaccion(Sub(trs)
                                 MaestrosTests.MateriaPrima(trs, "YV1", 85D, #3/1/2023#)
                                 Call New SqlCommand("UPDATE TABLA_ITEMS_VENTA SET STOCK_POR_LOTE = 1", trs.Connection, trs).ExecuteNonQuery()
                                 TiquesBasculaComprasTests.Proveedor(trs, 7, "K-123")
                                 oTABLA_CUADRILLEROS.INSERT(trs, 3, "CUADRILLA SOSA", "20222222223", "", "", "", 14, "", "")
                                 oTABLA_ITEMS_VENTA_CUADRILLEROS.INSERT(trs, "YV1", 7, 3, 2D, #3/1/2023#, #12/31/2030#)
                                 oTABLA_ALMACENES.INSERT(trs, 1, "SECADERO")
                                 oTABLA_ALMACENES.INSERT(trs, 2, "MOLINO")
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 1, -1, -1, #1/1/2023#, Nothing)
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 2, -1, -1, #1/1/2023#, Nothing)
                              End Sub)
      menu = New frmMenu
      menu.Show()
      Boton(menu, "TiquesBasculaInicialToolStripButton2")
      Return menu.MdiChildren.OfType(Of frmMovimientos_basucla_pesaje_inicial).Single()
   End Function

   ''' <summary>Clicks the named toolbar button or menu item of the form.</summary>
   Private Shared Sub Boton(f As Form, nombre As String)
      CType(f.GetType().GetProperty(nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ToolStripItem).PerformClick()
   End Sub

   ''' <summary>Fills the named fields of a dialog and presses its Grabar.</summary>
   Private Shared Sub Grabar(f As Form, ParamArray campos As String())
      For i = 0 To campos.Length - 1 Step 2
         Control(Of Control)(f, campos(i)).Text = campos(i + 1)
      Next
      Control(Of Button)(f, "cmdGrabar").PerformClick()
   End Sub

   ''' <summary>
   ''' Answers the dialogs of a first weighing (the date given, YV1, 15200 kg, driver PEREZ) and
   ''' then those of the job; the report viewer is kept in informes and closed, any other dialog
   ''' (searches, reasons) accepted.
   ''' </summary>
   Private Function Responder(fecha As Date, Optional trabajo As Action(Of Form) = Nothing) As Dialogos
      Return New Dialogos(Sub(f)
                             Select Case f.Name
                                Case "frmMovimientos_tiques_bascula_fecha"
                                   Control(Of DateTimePicker)(f, "dtpFecha").Value = fecha
                                   Aceptar(f)
                                Case "frmMovimientos_tiques_internos_primer_pesaje"
                                   Grabar(f, "txtCodigo", "YV1", "txtPeso", "15200", "txtConductor", "PEREZ", "txtDominio", "AB123CD", "txtNumero_remito", "R-1")
                                Case "frmReportesViewerTique"
                                   informes.Add(CType(Control(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(f, "crv").ReportSource, ReportDocument))
                                   f.Close()
                                Case Else
                                   If trabajo IsNot Nothing AndAlso f.Name.StartsWith("frmMovimientos") Then
                                      ' Its searches open other dialogs, so it is answered once this answer is over.
                                      f.BeginInvoke(Sub() trabajo(f))
                                   Else
                                      Aceptar(f)
                                   End If
                             End Select
                          End Sub)
   End Function

   ''' <summary>A first weighing recorded through the desk; its registro.</summary>
   Private Function PrimerPesaje(f As Form) As Integer
      Using Responder(FECHA)
         Boton(f, "PrimerPesajeToolStripButton3")
      End Using
      Return Elegir(f)
   End Function

   ''' <summary>The user clicks the first row of the list; its registro.</summary>
   Private Shared Function Elegir(f As Form) As Integer
      Dim dg = Control(Of DataGridView)(f, "dg")
      dg.CurrentCell = dg.Rows(0).Cells("dgcRegistro")
      Return CInt(dg.CurrentRow.Cells("dgcRegistro").Value)
   End Function

   ''' <summary>The grid's column of that name, row by row.</summary>
   Private Shared Function Columna(f As Form, nombre As String) As Object()
      Return Control(Of DataGridView)(f, "dg").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(nombre).Value).ToArray()
   End Function

   ''' <summary>The single row of the table.</summary>
   Private Shared Function Fila(tabla As String) As DataRow
      Dim dt As New DataTable
      Using da As New SqlDataAdapter("SELECT * FROM " & tabla, mDB.CADENA_CONEXION_SQLSERVER)
         da.Fill(dt)
      End Using
      Return dt.Rows.Cast(Of DataRow).Single()
   End Function

   ''' <summary>Whether the window takes input: Mono's X11 driver keeps that apart from Enabled.</summary>
   Private Shared Function Habilitada(f As Form) As Boolean
      Dim hwnd = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd")
      Return CBool(hwnd.GetProperty("Enabled").GetValue(hwnd.GetMethod("ObjectFromHandle").Invoke(Nothing, {f.Handle})))
   End Function

   <Fact>
   Public Sub La_lista_muestra_los_primeros_pesajes_abiertos_de_hoy_y_sus_filtros_los_demas()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_LISTA")
      Dim hoy, anterior As Integer
      BaseDatos.EnTransaccion(Sub(trs)
                                 hoy = oTIQUES_BASCULA_INICIAL.INSERT(trs, Date.Today, 1, "YV1", 15200D, Date.Now, "PEREZ", "AB123CD", "", "R-1", "")
                                 anterior = oTIQUES_BASCULA_INICIAL.INSERT(trs, FECHA, 1, "YV1", 9000D, Date.Now, "GOMEZ", "AC456EF", "", "R-2", "")
                              End Sub)
      Using d As New Dialogos(Sub(x) Aceptar(x, "txtFecha_desde", "01/10/2023", "txtFecha_hasta", "31/10/2023"))
         Boton(f, "FiltroHoyToolStripMenuItem")
         Assert.Equal({CObj(hoy)}, Columna(f, "dgcRegistro"))
         Boton(f, "BuscarParametrizadoToolStripMenuItem")
         Assert.Equal({CObj(anterior)}, Columna(f, "dgcRegistro"))
         Boton(f, "FiltroEsteMesToolStripMenuItem")
         Assert.Equal({CObj(hoy)}, Columna(f, "dgcRegistro"))
         Assert.Empty(d.Mensajes)
      End Using
   End Sub

   <Fact>
   Public Sub Un_primer_pesaje_se_graba_con_la_fecha_pedida_y_aparece_en_la_lista()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_INICIAL")
      Dim registro = PrimerPesaje(f)
      Assert.Equal({CObj(registro)}, Columna(f, "dgcRegistro"))
      Assert.Equal(15200D, oTIQUES_BASCULA_INICIAL.SELECT_PESO(registro))
      Assert.Equal(FECHA, CDate(Fila("TIQUES_BASCULA_INICIAL")("FECHA")))
      ' The dialogs gone, the desk takes the user's input again.
      Assert.True(Habilitada(f.MdiParent))
   End Sub

   <Fact>
   Public Sub Una_fecha_posterior_a_la_licencia_se_rechaza_con_su_mensaje()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_LICENCIA")
      Using d = Responder(Date.Today)
         Boton(f, "PrimerPesajeToolStripButton3")
         Assert.StartsWith("La fecha excede la licencia de uso.", d.Mensajes.Single())
      End Using
      Assert.Empty(Columna(f, "dgcRegistro"))
   End Sub

   <Fact>
   Public Sub Un_primer_pesaje_sin_conductor_se_rechaza()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_CONDUCTOR")
      Using d As New Dialogos(Sub(x)
                                 If x.Name = "frmMovimientos_tiques_bascula_fecha" Then Aceptar(x) : Exit Sub
                                 x.BeginInvoke(Sub()
                                                  Grabar(x, "txtCodigo", "YV1", "txtPeso", "15200")
                                                  Pulsar(x, "cmdCancelar")
                                               End Sub)
                              End Sub)
         Boton(f, "PrimerPesajeToolStripButton3")
         Assert.Equal({"Identifique el conductor."}, d.Mensajes)
      End Using
      Assert.Empty(Columna(f, "dgcRegistro"))
   End Sub

   <Fact>
   Public Sub Un_primer_pesaje_se_modifica()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_MODIFICAR")
      Dim registro = PrimerPesaje(f)
      Using d = Responder(FECHA, Sub(x) Grabar(x, "txtPeso", "15800", "txtNumero_remito", "R-9"))
         Boton(f, "ModificarTiqueBrutoToolStripButton1")
         Assert.Equal({"El registro ha sido grabado."}, d.Mensajes)
      End Using
      Assert.Equal(15800D, oTIQUES_BASCULA_INICIAL.SELECT_PESO(registro))
      Assert.Equal("R-9", oTIQUES_BASCULA_INICIAL.SELECT_NUMERO_REMITO(registro))
      Assert.Equal({CObj(registro)}, Columna(f, "dgcRegistro"))
   End Sub

   <Fact>
   Public Sub Un_primer_pesaje_se_anula_y_se_restablece()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_ANULAR")
      Dim registro = PrimerPesaje(f)
      Using d = Responder(FECHA, Sub(x) Aceptar(x, "txtObservaciones", "CAMION EQUIVOCADO"))
         Boton(f, "AnularTiqueBrutoToolStripButton1")
         Assert.True(oTIQUES_BASCULA_INICIAL.SELECT_ANULADO(registro))
         Assert.Equal({CObj(True)}, Columna(f, "dgcAnulado"))
         Elegir(f)
         Boton(f, "AnularTiqueBrutoToolStripButton1")
         Assert.Equal({"Está seguro que desea anular el registro?", "El registro ha sido anulado.",
                       "El tique ya había sido anulada." & vbNewLine & vbNewLine & "Desea revertir la anulación?",
                       "Está seguro que desea revertir la anulación del registro?", "La anulación ha sido revertida."}, d.Mensajes)
      End Using
      Assert.False(oTIQUES_BASCULA_INICIAL.SELECT_ANULADO(registro))
      Assert.Equal({CObj(False)}, Columna(f, "dgcAnulado"))
   End Sub

   <Fact>
   Public Sub El_pesaje_final_de_compra_graba_el_tique_con_precio_costo_de_cuadrilla_lote_almacen_y_stock()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_COMPRA")
      Dim inicial = PrimerPesaje(f)
      Using d = Responder(FECHA, Sub(x)
                                    Control(Of ComboBox)(x, "txtTipo_productor").SelectedValue = CByte(Module2.TiposProductorMateriaPrimaENUM.Proveedor)
                                    Pulsar(x, "cmdBuscarProveedor")
                                    Control(Of ComboBox)(x, "txtTipo_operador").SelectedValue = CByte(2)
                                    Control(Of ComboBox)(x, "txtTipo_cosechador").SelectedValue = CByte(Module2.TiposCosechadorENUM.Cuadrilla)
                                    Pulsar(x, "cmdBuscarCuadrillero")
                                    Grabar(x, "txtPeso_salida", "5700")
                                 End Sub)
         Boton(f, "PesajeFinalTiqueBasculaCompraToolStripButton1")
         Assert.Equal({"A continuación seleccione el almacén de destino."}, d.Mensajes)
      End Using
      Dim tique = Fila("TIQUES_BASCULA")
      Assert.Equal({CObj(7), "ROMERO HUGO", "K-123", 9500D, 85D, 807500D, 3, "CUADRILLA SOSA", 2D, 19000D, "202310", 1S, inicial},
                   {tique("NUMERO_PROVEEDOR"), tique("NOMBRE"), tique("NUMERO_OPERADOR"), CDec(tique("PESO_NETO1")), tique("PRECIO_MATERIA_PRIMA"), tique("IMPORTE_TOTAL"),
                    tique("NUMERO_CUADRILLERO"), tique("NOMBRE_CUADRILLERO"), tique("COSTO_CUADRILLERO"), tique("IMPORTE_TOTAL_CUADRILLERO"), tique("NUMERO_LOTE"),
                    tique("NUMERO_ALMACEN"), tique("REGISTRO_TIQUE_BASCULA_INICIAL")})
      Assert.Equal(9500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Empty(Columna(f, "dgcRegistro"))
      Assert.Equal(tique("REGISTRO"), informes.Single().Subreports("TIQUE1").Database.Tables("COPIAS").DataSource.Rows(0)("REGISTRO"))
   End Sub

   <Fact>
   Public Sub El_pesaje_final_interno_graba_el_tique_interno_que_saca_del_almacen_para_consumo()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_INTERNO")
      Dim inicial = PrimerPesaje(f)
      Using d = Responder(FECHA, Sub(x)
                                    Control(Of ComboBox)(x, "txtTipo_procedencia").SelectedValue = CByte(Module2.TiposProcedenciaTiqueBasculaENUM.Almacen)
                                    Control(Of ComboBox)(x, "txtTipo_destino").SelectedValue = CByte(Module2.TiposDestinoTiqueBasculaENUM.OTRO_DESTINO)
                                    Grabar(x, "txtPeso_final", "5700", "txtNumero_procedencia", "1")
                                 End Sub)
         Boton(f, "PesajeFinalTiqueBasculaInternoToolStripButton1")
         Assert.Empty(d.Mensajes)
      End Using
      Dim tique = Fila("TIQUES_BASCULA_INTERNOS")
      Assert.Equal({CObj(1S), DBNull.Value, 9500D, inicial}, {tique("NUMERO_PROCEDENCIA"), tique("NUMERO_DESTINO"), CDec(tique("PESO_NETO")), tique("REGISTRO_TIQUE_BASCULA_INICIAL")})
      Assert.Equal(-9500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Empty(Columna(f, "dgcRegistro"))
      Assert.Single(informes)
   End Sub

   <Fact>
   Public Sub Un_primer_pesaje_se_reimprime_en_el_visor()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_IMPRIMIR")
      Dim registro = PrimerPesaje(f)
      Using Responder(FECHA)
         Boton(f, "ImprimirToolStripButton")
      End Using
      Assert.Equal(registro, informes.Single().Subreports("TIQUE1").Database.Tables("COPIAS").DataSource.Rows(0)("REGISTRO"))
   End Sub

End Class
