Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports ELVEDOR
Imports TelvoRo
Imports ZenlaNix
Imports Xunit
Imports Tests.Dialogos

''' <summary>
''' "Pesaje" (frmMovimientos_basucla_pesaje_inicial) opened from frmMenu by OPERADOR_A on a station
''' that does not ask the ticket date (Estacion), in the culture the process is started with (LANG),
''' as the program runs. The licence refuses today, so each save of the desk is shown refused, and
''' what follows it is recorded through TelvoRo as the handler does. Dialogs are answered by
''' Dialogos; the viewer is closed.
''' </summary>
Public Class PesajeTests
   Implements IDisposable

   ''' <summary>Reports the viewer was opened with.</summary>
   Private ReadOnly informes As New List(Of ReportDocument)
   Private menu As frmMenu

   ''' <summary>The main window closes, and with it the desk (a default instance the next test makes anew).</summary>
   Public Sub Dispose() Implements IDisposable.Dispose
      menu?.Close()
   End Sub

   ''' <summary>
   ''' The station with raw material YV1 (kept by lot), supplier 7, crew leader 3 at 2 a kilo for
   ''' YV1 and supplier 7, warehouses 1 and 2 for YV1, a first weighing of today (YV1, 15200 kg,
   ''' driver PEREZ) recorded through TelvoRo, and the menu's "Pesaje" open.
   ''' </summary>
   Private Function Abrir(nombre As String) As frmMovimientos_basucla_pesaje_inicial
      Estacion.Preparar(nombre)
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
                                 oTIQUES_BASCULA_INICIAL.INSERT(trs, Date.Today, 1, "YV1", 15200D, Date.Now, "PEREZ", "AB123CD", "", "R-1", "")
                              End Sub)
      menu = New frmMenu
      menu.Show()
      Boton(menu, "TiquesBasculaInicialToolStripButton2")
      Return menu.MdiChildren.OfType(Of frmMovimientos_basucla_pesaje_inicial).Single()
   End Function

   ''' <summary>The named toolbar button, menu item or status label of the form.</summary>
   Private Shared Function Elemento(f As Form, nombre As String) As ToolStripItem
      Return CType(f.GetType().GetProperty(nombre, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ToolStripItem)
   End Function

   ''' <summary>Clicks the named toolbar button or menu item of the form.</summary>
   Private Shared Sub Boton(f As Form, nombre As String)
      Elemento(f, nombre).PerformClick()
   End Sub

   ''' <summary>Fills the named fields of a dialog and presses its Grabar.</summary>
   Private Shared Sub Grabar(f As Form, ParamArray campos As String())
      For i = 0 To campos.Length - 1 Step 2
         Control(Of Control)(f, campos(i)).Text = campos(i + 1)
      Next
      Control(Of Button)(f, "cmdGrabar").PerformClick()
   End Sub

   ''' <summary>
   ''' Answers a first weighing's dialog (YV1, 15800 kg, driver GOMEZ) after keeping the date its
   ''' status bar shows in fechaDialogo, and then those of the job; the report viewer is kept in
   ''' informes and closed, any other dialog (searches, reasons) accepted.
   ''' </summary>
   Private Function Responder(Optional trabajo As Action(Of Form) = Nothing) As Dialogos
      Return New Dialogos(Sub(f)
                             Select Case f.Name
                                Case "frmMovimientos_tiques_internos_primer_pesaje"
                                   fechaDialogo = Elemento(f, "FechaToolStripStatusLabel2").Text
                                   Grabar(f, "txtCodigo", "YV1", "txtPeso", "15800", "txtConductor", "GOMEZ", "txtDominio", "AC456EF", "txtNumero_remito", "R-2")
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

   ''' <summary>The status bar's date of the last first-weighing dialog answered.</summary>
   Private fechaDialogo As String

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

   ''' <summary>The rows of the table.</summary>
   Private Shared Function Filas(tabla As String) As DataRow()
      Dim dt As New DataTable
      Using da As New SqlDataAdapter("SELECT * FROM " & tabla, mDB.CADENA_CONEXION_SQLSERVER)
         da.Fill(dt)
      End Using
      Return dt.Rows.Cast(Of DataRow).ToArray()
   End Function

   ''' <summary>Whether the window takes input: Mono's X11 driver keeps that apart from Enabled.</summary>
   Private Shared Function Habilitada(f As Form) As Boolean
      Dim hwnd = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd")
      Return CBool(hwnd.GetProperty("Enabled").GetValue(hwnd.GetMethod("ObjectFromHandle").Invoke(Nothing, {f.Handle})))
   End Function

   <Fact>
   Public Sub La_lista_muestra_los_primeros_pesajes_abiertos_de_hoy_y_sus_filtros_los_demas()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_LISTA")
      Dim hoy = Elegir(f)
      Dim anterior As Integer
      BaseDatos.EnTransaccion(Sub(trs) anterior = oTIQUES_BASCULA_INICIAL.INSERT(trs, #10/16/2023#, 1, "YV1", 9000D, Date.Now, "GOMEZ", "AC456EF", "", "R-2", ""))
      Dim conductor = ""
      Using d As New Dialogos(Sub(x) Aceptar(x, "txtFecha_desde", "01/10/2023", "txtFecha_hasta", "31/10/2023", "txtConductor", conductor))
         Boton(f, "FiltroHoyToolStripMenuItem")
         Assert.Equal({CObj(hoy)}, Columna(f, "dgcRegistro"))
         Boton(f, "BuscarParametrizadoToolStripMenuItem")
         Assert.Equal({CObj(anterior)}, Columna(f, "dgcRegistro"))
         Boton(f, "FiltroEsteMesToolStripMenuItem")
         Assert.Equal({CObj(hoy)}, Columna(f, "dgcRegistro"))
         Assert.Empty(d.Mensajes)
         ' The driver typed in the search filters too: GOMEZ drove the one of October.
         conductor = "PEREZ"
         Boton(f, "BuscarParametrizadoToolStripMenuItem")
         Assert.Empty(Columna(f, "dgcRegistro"))
         conductor = "GOM"
         Boton(f, "BuscarParametrizadoToolStripMenuItem")
         Assert.Equal({CObj(anterior)}, Columna(f, "dgcRegistro"))
         Assert.Equal({"No se encontraron registros."}, d.Mensajes)
      End Using
   End Sub

   ''' <summary>
   ''' A new first weighing takes today, which its dialog shows, and a change keeps the ticket's own
   ''' date (today): the licence refuses both, and nothing is written. What they would write is
   ''' TiquesBasculaTests' INSERT and UPDATE.
   ''' </summary>
   <Fact>
   Public Sub Un_primer_pesaje_nuevo_o_modificado_se_rechaza_por_la_licencia()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_LICENCIA")
      Dim registro = Elegir(f)
      Using d = Responder(Sub(x) Grabar(x, "txtPeso", "15800", "txtNumero_remito", "R-9"))
         Boton(f, "PrimerPesajeToolStripButton3")
         Assert.Equal("FECHA: " & Format(Date.Today, "dd/MM/yyyy"), fechaDialogo)
         Assert.StartsWith("La fecha excede la licencia de uso.", d.Mensajes.Single())
         Boton(f, "ModificarTiqueBrutoToolStripButton1")
         Assert.Equal(2, d.Mensajes.Count)
         Assert.StartsWith("La fecha excede la licencia de uso.", d.Mensajes(1))
      End Using
      Assert.Single(Filas("TIQUES_BASCULA_INICIAL"))
      Assert.Equal(15200D, oTIQUES_BASCULA_INICIAL.SELECT_PESO(registro))
      Assert.Equal("R-1", oTIQUES_BASCULA_INICIAL.SELECT_NUMERO_REMITO(registro))
      Assert.Equal({CObj(registro)}, Columna(f, "dgcRegistro"))
      ' The dialogs gone, the desk takes the user's input again.
      Assert.True(Habilitada(f.MdiParent))
   End Sub

   ''' <summary>
   ''' The one place the station asks the date: the date dialog makes the chosen date, the first day
   ''' past the licence, the date of work, which the first weighing's dialog shows and the licence
   ''' refuses.
   ''' </summary>
   <Fact>
   Public Sub La_fecha_pedida_queda_como_fecha_de_trabajo_y_pasada_la_licencia_se_rechaza()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_FECHA")
      Dim trabajo = ELVEDOR.Module1.FECHA_TRABAJO
      oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE = True
      Try
         Using d = Responder(Sub(x)
                                Control(Of DateTimePicker)(x, "dtpFecha").Value = #10/31/2023#
                                Aceptar(x)
                             End Sub)
            Boton(f, "PrimerPesajeToolStripButton3")
            Assert.StartsWith("La fecha excede la licencia de uso.", d.Mensajes.Single())
         End Using
         Assert.Equal(#10/31/2023#, ELVEDOR.Module1.FECHA_TRABAJO)
         Assert.Equal("FECHA: " & Format(#10/31/2023#, "dd/MM/yyyy"), fechaDialogo)
         Assert.Single(Filas("TIQUES_BASCULA_INICIAL"))
      Finally
         oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE = False
         ELVEDOR.Module1.FECHA_TRABAJO = trabajo
      End Try
   End Sub

   <Fact>
   Public Sub Un_primer_pesaje_sin_conductor_se_rechaza()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_CONDUCTOR")
      Using d As New Dialogos(Sub(x)
                                 x.BeginInvoke(Sub()
                                                  Grabar(x, "txtCodigo", "YV1", "txtPeso", "15200")
                                                  Pulsar(x, "cmdCancelar")
                                               End Sub)
                              End Sub)
         Boton(f, "PrimerPesajeToolStripButton3")
         Assert.Equal({"Identifique el conductor."}, d.Mensajes)
      End Using
      Assert.Single(Filas("TIQUES_BASCULA_INICIAL"))
   End Sub

   <Fact>
   Public Sub Un_primer_pesaje_se_anula_y_se_restablece()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_ANULAR")
      Dim registro = Elegir(f)
      Using d = Responder(Sub(x) Aceptar(x, "txtObservaciones", "CAMION EQUIVOCADO"))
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

   ''' <summary>
   ''' Both final weighings of today's first weighing are refused by the licence, and nothing is
   ''' written. The purchase dialog proposes the lot of the first weighing's date (yyyyMM), which it
   ''' reads from its dd/MM/yyyy text in the station's culture. What the purchase would write is
   ''' TiquesBasculaComprasTests' INSERT.
   ''' </summary>
   <Fact>
   Public Sub Los_pesajes_finales_de_compra_e_interno_se_rechazan_por_la_licencia()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_FINAL")
      Dim inicial = Elegir(f)
      Dim lote As String = Nothing
      Dim sin_cuit = False
      Using d = Responder(Sub(x)
                             If x.Name = "frmMovimientos_tique_compra_pesaje_final" AndAlso sin_cuit Then
                                Control(Of ComboBox)(x, "txtTipo_operador").SelectedIndex = 0
                                Control(Of ComboBox)(x, "txtTipo_productor").SelectedValue = CByte(Module2.TiposProductorMateriaPrimaENUM.Productor_sin_CUIT)
                                Grabar(x, "txtNumero_proveedor", "", "txtPeso_salida", "5700")
                                If x.Visible Then Pulsar(x, "cmdCancelar")
                             ElseIf x.Name = "frmMovimientos_tique_compra_pesaje_final" Then
                                lote = Control(Of TextBox)(x, "txtNumero_lote").Text
                                Control(Of ComboBox)(x, "txtTipo_productor").SelectedValue = CByte(Module2.TiposProductorMateriaPrimaENUM.Proveedor)
                                Pulsar(x, "cmdBuscarProveedor")
                                Control(Of ComboBox)(x, "txtTipo_operador").SelectedValue = CByte(2)
                                Control(Of ComboBox)(x, "txtTipo_cosechador").SelectedValue = CByte(Module2.TiposCosechadorENUM.Cuadrilla)
                                Pulsar(x, "cmdBuscarCuadrillero")
                                Grabar(x, "txtPeso_salida", "5700")
                             Else
                                Control(Of ComboBox)(x, "txtTipo_procedencia").SelectedValue = CByte(Module2.TiposProcedenciaTiqueBasculaENUM.Almacen)
                                Control(Of ComboBox)(x, "txtTipo_destino").SelectedValue = CByte(Module2.TiposDestinoTiqueBasculaENUM.OTRO_DESTINO)
                                Grabar(x, "txtPeso_final", "5700", "txtNumero_procedencia", "1")
                             End If
                          End Sub)
         Boton(f, "PesajeFinalTiqueBasculaCompraToolStripButton1")
         Assert.Equal(2, d.Mensajes.Count)
         Assert.Equal("A continuación seleccione el almacén de destino.", d.Mensajes(0))
         Assert.StartsWith("La fecha excede la licencia de uso.", d.Mensajes(1))
         Boton(f, "PesajeFinalTiqueBasculaInternoToolStripButton1")
         Assert.Equal(3, d.Mensajes.Count)
         Assert.StartsWith("La fecha excede la licencia de uso.", d.Mensajes(2))
         ' A producer without CUIT takes no operator type (its combo, disabled, on the blank row): the dialog saves too, and the licence refuses it.
         sin_cuit = True
         d.Formularios.RemoveAll(Function(x) x.Name = "frmMovimientos_tique_compra_pesaje_final")
         Boton(f, "PesajeFinalTiqueBasculaCompraToolStripButton1")
         Assert.Equal(6, d.Mensajes.Count)
         Assert.StartsWith("No especificó el número de chacra.", d.Mensajes(3))
         Assert.Equal("A continuación seleccione el almacén de destino.", d.Mensajes(4))
         Assert.StartsWith("La fecha excede la licencia de uso.", d.Mensajes(5))
         ' The dialogs the licence refused stay undisposed; left to Mono's finalizer, their Dispose stalls the runner's end.
         For Each x In d.Formularios
            x.Dispose()
         Next
      End Using
      Assert.Equal(Format(Date.Today, "yyyyMM"), lote)
      Assert.Empty(Filas("TIQUES_BASCULA"))
      Assert.Empty(Filas("TIQUES_BASCULA_INTERNOS"))
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal({CObj(inicial)}, Columna(f, "dgcRegistro"))
      Assert.Empty(informes)
   End Sub

   ''' <summary>
   ''' Behind the licence check of the internal final weighing: the handler's
   ''' oTIQUES_BASCULA_INTERNOS.INSERT, in one transaction, with the desk's first weighing and what
   ''' its dialog hands on (out of warehouse 1 for consumption, lot of the month). The ticket takes
   ''' the first weighing's weights, the stock leaves the warehouse, and the first weighing is
   ''' closed: the desk's list no longer shows it.
   ''' </summary>
   <Fact>
   Public Sub Tras_la_licencia_el_pesaje_final_interno_saca_del_almacen_y_cierra_el_primer_pesaje()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_INTERNO")
      Dim inicial = Elegir(f)
      Dim numero = oTIQUES_BASCULA_INTERNOS.ULTIMO_TIQUE(1) + 1
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA_INTERNOS.INSERT(trs, Date.Today, 1, numero, "YV1", Module2.TiposDestinoTiqueBasculaENUM.OTRO_DESTINO, Integer.MinValue, "", "YV1",
                                                                        15200D, 5700D, 0D, 9500D, Date.Now, Date.Now, "PEREZ", "AB123CD", "", "R-1", "",
                                                                        Module2.TiposProcedenciaTiqueBasculaENUM.Almacen, 1, "SECADERO", Format(Date.Today, "yyyyMM"), 0, inicial))
      Dim tique = Filas("TIQUES_BASCULA_INTERNOS").Single()
      Assert.Equal({CObj(1), 1S, DBNull.Value, 9500D, inicial}, {tique("NUMERO_TIQUE"), tique("NUMERO_PROCEDENCIA"), tique("NUMERO_DESTINO"), CDec(tique("PESO_NETO")), tique("REGISTRO_TIQUE_BASCULA_INICIAL")})
      Assert.Equal(-9500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.True(oTIQUES_BASCULA_INTERNOS.EXISTE_REGISTRO_TIQUE_BASCULA_INICIAL(inicial))
      Using d As New Dialogos()
         Boton(f, "FiltroHoyToolStripMenuItem")
         Assert.Equal({"No se encontraron registros."}, d.Mensajes)
      End Using
      Assert.Empty(Columna(f, "dgcRegistro"))
   End Sub

   <Fact>
   Public Sub Un_primer_pesaje_se_reimprime_en_el_visor()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_IMPRIMIR")
      Dim registro = Elegir(f)
      Dim copia As Object = Nothing
      ' Read while the viewer shows it: printing closes the report after.
      Using New Dialogos(Sub(x)
                            copia = CType(Control(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(x, "crv").ReportSource, ReportDocument).Subreports("TIQUE1").Database.Tables("COPIAS").DataSource.Rows(0)("REGISTRO")
                            x.Close()
                         End Sub)
         Boton(f, "ImprimirToolStripButton")
      End Using
      Assert.Equal(registro, copia)
   End Sub

   ''' <summary>
   ''' The internal final weighing heavier than the first (15200 kg): the user types 25200 kg and 3 % and
   ''' leaves the weight; the waste is taken off the 10000 kg, not added to them.
   ''' </summary>
   <Fact>
   Public Sub El_pesaje_final_interno_mas_pesado_que_el_primero_descuenta_el_desperdicio()
      Dim f = Abrir("ELVEDOR_TEST_PESAJE_DESPERDICIO")
      Elegir(f)
      Dim pesos As String() = Nothing
      Using d = Responder(Sub(x)
                             Control(Of TextBox)(x, "txtPorcentaje_desperdicio").Text = "3"
                             Dim peso = Control(Of TextBox)(x, "txtPeso_final")
                             peso.Text = "25200"
                             GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(peso, {EventArgs.Empty})
                             pesos = {Control(Of Label)(x, "txtPeso_desperdicio").Text, Control(Of Label)(x, "txtPeso_neto").Text}
                             Pulsar(x, "cmdCancelar")
                          End Sub)
         Boton(f, "PesajeFinalTiqueBasculaInternoToolStripButton1")
      End Using
      Assert.Equal({"300,00", "9.700,00"}, pesos)
   End Sub

End Class
