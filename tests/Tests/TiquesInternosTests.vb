Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports ELVEDOR
Imports TelvoRo
Imports Xunit
Imports Tests.Dialogos

''' <summary>
''' Menu "Tiques" > "Tiques internos" (frmMovimientos_tiques_internos), as OPERADOR_A: each job on
''' the list, its dialogs answered by Dialogos, and what the list and the stock show afterwards. The
''' licence refuses today's tickets, so the tickets the jobs need are recorded through TelvoRo, and
''' the saves behind the check are in TiquesBasculaInternosTests.
''' </summary>
Public Class TiquesInternosTests
   Implements IDisposable

   Private menu As frmMenu
   ''' <summary>What the next modal dialog gets (after the answer in progress); message boxes are answered Yes and kept.</summary>
   Private respuesta As Action(Of Form) = Sub(f) f.Close()
   ''' <summary>The COPIAS table of each report the viewer shows, read while shown: printing closes the report after.</summary>
   Private ReadOnly copias As New List(Of DataTable)
   Private ReadOnly d As New Dialogos(Sub(f)
                                         If TypeOf f Is frmReportesViewerTique Then
                                            copias.Add(CType(CType(Control(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(f, "crv").ReportSource, ReportDocument).Database.Tables("COPIAS").DataSource, DataTable))
                                            f.Close()
                                         Else
                                            Dim r = respuesta
                                            f.BeginInvoke(Sub() r(f))
                                         End If
                                      End Sub)

   Public Sub Dispose() Implements IDisposable.Dispose
      ' The list leaves the ticket dialog that the licence refused undisposed, for the next test to get.
      For Each f In d.Formularios
         f.Dispose()
      Next
      If menu IsNot Nothing Then menu.Dispose()
      d.Dispose()
   End Sub

   ''' <summary>The station of Estacion.Compras with YV1 kept by lot in warehouses 1 and 2, raw material YV2 and client 25.</summary>
   Friend Shared Sub Preparar(nombre As String)
      Estacion.Compras(nombre)
      BaseDatos.EnTransaccion(Sub(trs)
                                 MaestrosTests.MateriaPrima(trs, "YV2", 40D, #3/1/2023#)
                                 Call New SqlClient.SqlCommand("UPDATE TABLA_ITEMS_VENTA SET STOCK_POR_LOTE = 1", trs.Connection, trs).ExecuteNonQuery()
                                 oTABLA_ALMACENES.INSERT(trs, 2, "MOLINO")
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 2, -1, -1, #1/1/2023#, Nothing)
                                 oTABLA_CLIENTES.INSERT(trs, 25, "ALMACEN SUR", TiposCondicionIVAClientesENUM.ResponsableInscripto, TiposCondicionIIBBClientesEnum.Inscripto, TiposDocumentoENUM.CUIT, "20111222333", "", "AV. MITRE", "100", "", "", "POSADAS", "3300", 14S, "AR",
                                                        TiposCondicionVentaENUM.CuentaCorriente, "", "", "", 2, 5D, 0D, False, TiposCuentaCorrienteENUM.Habilitado, 50000D, "", "", New DataSetTABLA_CLIENTES().TABLA_CLIENTES_EXCLUSION_IMPUESTOS)
                              End Sub)
   End Sub

   ''' <summary>The menu's "Tiques internos".</summary>
   Private Function Abrir() As Form
      Return Estacion.Abrir(menu, "TiquesInternosToolStripMenuItem")
   End Function

   ''' <summary>An internal ticket of 9500 kg of that product, lot L-1, from warehouse 1 to warehouse 2 (or to consumption), as the final weighing of that first weighing records it.</summary>
   Friend Shared Function Tique(fecha As Date, numero As Integer, Optional codigo As String = "YV1", Optional almacen As Boolean = True, Optional inicial As Integer = 0) As Integer
      Dim registro As Integer
      BaseDatos.EnTransaccion(Sub(trs) registro = oTIQUES_BASCULA_INTERNOS.INSERT(trs, fecha, 1, numero, codigo, If(almacen, Module2.TiposDestinoTiqueBasculaENUM.Almacen, Module2.TiposDestinoTiqueBasculaENUM.OTROS),
                                       If(almacen, 2, Integer.MinValue), If(almacen, "MOLINO", ""), codigo, 15200D, 5700D, 0D, 9500D,
                                       fecha, fecha, "PEREZ", "AB123CD", "", "R-1", "", Module2.TiposProcedenciaTiqueBasculaENUM.Almacen, 1, "SECADERO", "L-1", 7, inicial))
      Return registro
   End Function

   ''' <summary>Fills the ticket dialog field by field as the user does (combos take their type), leaving each for the next.</summary>
   Private Shared Sub Llenar(f As Form, ParamArray campos As Object())
      For i = 0 To campos.Length - 1 Step 2
         Dim c = Control(Of Control)(f, CStr(campos(i)))
         If TypeOf c.Parent Is TabPage Then CType(c.Parent.Parent, TabControl).SelectedTab = CType(c.Parent, TabPage)
         c.Focus()
         If TypeOf c Is ComboBox Then CType(c, ComboBox).SelectedValue = CByte(campos(i + 1)) Else c.Text = CStr(campos(i + 1))
      Next
      Control(Of Button)(f, "cmdGrabar").Focus()
   End Sub

   ''' <summary>A new ticket's dialog filled as the user does: 9500 kg of YV1, lot L-1, out of warehouse 1, on that date.</summary>
   Private Shared Sub Nuevo(f As Form, fecha As Date)
      Llenar(f, "txtFecha", fecha.ToString("dd/MM/yyyy"), "txtNumero_bascula", "1", "txtNumero_tique", "5", "txtCodigo", "YV1",
             "txtPeso_inicial", "15200", "txtFecha_incial", fecha.ToString("dd/MM/yyyy") & " 08:00", "txtPeso_final", "5700",
             "txtPorcentaje_desperdicio", "0", "txtFecha_final", fecha.ToString("dd/MM/yyyy") & " 09:00", "txtPeso_neto", "9500", "txtNumero_lote", "L-1",
             "txtTipo_procedencia", Module2.TiposProcedenciaTiqueBasculaENUM.Almacen, "txtNumero_procedencia", "1")
   End Sub

   ''' <summary>The stored row's value shown in the list's row of that registro.</summary>
   Private Shared Function Celda(f As Form, registro As Integer, columna As String) As Object
      Return Control(Of DataGridView)(f, "dg").Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)).Single(Function(r) CInt(r("REGISTRO")) = registro)(columna)
   End Function

   Private Shared Function Stock(almacen As Short) As Decimal
      Return oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", almacen, "")
   End Function

   <Fact>
   Public Sub Lista_los_de_hoy_y_los_de_la_busqueda_por_fechas_o_producto()
      Preparar("ELVEDOR_TEST_INTERNOS_LISTA")
      Dim hoy = Tique(Date.Today, 1)
      Dim yv2 = Tique(Date.Today, 2, "YV2")
      Dim f = Abrir()
      Dim viejo = Tique(#10/16/2023#, 3)
      Assert.Equal({hoy, yv2}, Estacion.Lista(f))
      respuesta = Sub(b) Aceptar(b, "txtFecha_desde", "01/10/2023", "txtFecha_hasta", "31/10/2023")
      Estacion.Opcion(f, "BuscarParametrizadoToolStripMenuItem").PerformClick()
      Assert.Equal({viejo}, Estacion.Lista(f))
      respuesta = Sub(b)
                     Control(Of ComboBox)(b, "txtCodigo_materia_prima").SelectedValue = "YV2"
                     Aceptar(b)
                  End Sub
      Estacion.Opcion(f, "BuscarParametrizadoToolStripMenuItem").PerformClick()
      Assert.Equal({yv2}, Estacion.Lista(f))
      Estacion.Opcion(f, "FiltroHoyToolStripMenuItem").PerformClick()
      Assert.Equal({hoy, yv2}, Estacion.Lista(f))
      Assert.Empty(d.Mensajes)
      ' PEREZ drove them all: a search for another driver finds none.
      respuesta = Sub(b) Aceptar(b, "txtConductor", "GOMEZ")
      Estacion.Opcion(f, "BuscarParametrizadoToolStripMenuItem").PerformClick()
      Assert.Empty(Estacion.Lista(f))
      ' The search's button for the origin, with the origin type still blank, asks for it.
      Using b As New frmBuscar_tiques_bascula_internos1
         b.Show()
         Pulsar(b, "cmdBuscarProcedencia")
      End Using
      Assert.Equal({"No se encontraron registros.", "Seleccione la procedencia."}, d.Mensajes.Select(Function(m) m.Split(ChrW(13))(0)))
   End Sub

   ''' <summary>
   ''' The new ticket 01-5 of today: without a driver, then with the number of internal ticket 01-5, then with 01-6,
   ''' which only a purchase ticket has, so the dialog hands it on and the licence refuses it.
   ''' </summary>
   <Fact>
   Public Sub Un_tique_nuevo_sin_conductor_con_el_numero_de_otro_tique_interno_o_con_la_fecha_de_hoy_se_rechaza()
      Preparar("ELVEDOR_TEST_INTERNOS_RECHAZO")
      Dim registro = Tique(Date.Today, 5)
      Estacion.Tique(Date.Today, 6, 9500D)
      Dim antes = {Stock(1), Stock(2)}
      Dim f = Abrir()
      respuesta = Sub(x)
                     Nuevo(x, Date.Today)
                     Llenar(x, "txtTipo_destino", Module2.TiposDestinoTiqueBasculaENUM.Almacen, "txtNumero_destino", "2", "txtCodigo_materia_prima_destino", "YV1")
                     Pulsar(x, "cmdGrabar")
                     Llenar(x, "txtConductor", "PEREZ")
                     Pulsar(x, "cmdGrabar")
                     Llenar(x, "txtNumero_tique", "6")
                     Pulsar(x, "cmdGrabar")
                  End Sub
      Estacion.Opcion(f, "NuevoToolStripButton1").PerformClick()
      Assert.Equal({"Identifique el conductor.", "Número de tique duplicado.", "La fecha excede la licencia de uso."}, d.Mensajes.Select(Function(m) m.Split(ChrW(13))(0)))
      Assert.Equal({registro}, Estacion.Lista(f))
      Assert.False(oTIQUES_BASCULA_INTERNOS.EXISTE(1, 6))
      Assert.Equal(antes, {Stock(1), Stock(2)})
   End Sub

   ''' <summary>A ticket of today changed from warehouses to a supplier and a client, with product, weights and lot, keeps its date: the licence refuses it.</summary>
   <Fact>
   Public Sub Un_tique_modificado_con_su_fecha_de_hoy_se_rechaza()
      Preparar("ELVEDOR_TEST_INTERNOS_MODIFICAR")
      Dim registro = Tique(Date.Today, 1)
      Dim f = Abrir()
      respuesta = Sub(x)
                     Llenar(x, "txtCodigo", "YV2", "txtPeso_final", "6700", "txtPeso_neto", "8500", "txtNumero_lote", "L-2",
                            "txtTipo_procedencia", Module2.TiposProcedenciaTiqueBasculaENUM.Proveedor, "txtNumero_procedencia", "7",
                            "txtTipo_destino", Module2.TiposDestinoTiqueBasculaENUM.Cliente, "txtNumero_destino", "25", "txtCodigo_materia_prima_destino", "YV2")
                     Pulsar(x, "cmdGrabar")
                  End Sub
      Estacion.Opcion(f, "ModificarToolStripButton1").PerformClick()
      Assert.Equal({"La fecha excede la licencia de uso."}, d.Mensajes.Select(Function(m) m.Split(ChrW(13))(0)))
      Assert.Equal({registro}, Estacion.Lista(f))
      Assert.Equal({CObj("YV1"), "L-1", DBNull.Value}, {Estacion.Columna("TIQUES_BASCULA_INTERNOS", registro, "CODIGO_MATERIA_PRIMA"), Estacion.Columna("TIQUES_BASCULA_INTERNOS", registro, "NUMERO_LOTE"),
                                                       Estacion.Columna("TIQUES_BASCULA_INTERNOS", registro, "F_MODI")})
      Assert.Equal(-9500D, Stock(1))
      Assert.Equal(9500D, Stock(2))
   End Sub

   <Fact>
   Public Sub Un_tique_se_borra_con_su_stock()
      Preparar("ELVEDOR_TEST_INTERNOS_BORRAR")
      Dim registro = Tique(Date.Today, 1)
      Dim f = Abrir()
      Estacion.Opcion(f, "BorrarToolStripButton1").PerformClick()
      Assert.Equal({"Está seguro que desea borrar 1 registros ?", "El registro ha sido borrado."}, d.Mensajes)
      Assert.Empty(Estacion.Lista(f))
      Assert.False(oTIQUES_BASCULA_INTERNOS.EXISTE(1, 1))
      Assert.Equal(0D, Stock(1))
      Assert.Equal(0D, Stock(2))
   End Sub

   <Fact>
   Public Sub Un_tique_para_consumo_se_anula_y_se_restablece()
      Preparar("ELVEDOR_TEST_INTERNOS_ANULAR")
      Dim registro = Tique(Date.Today, 1, almacen:=False)
      Dim f = Abrir()
      Assert.Equal(-9500D, Stock(1))
      respuesta = Sub(x) Aceptar(x, "txtObservaciones", "CAMION EQUIVOCADO")
      Estacion.Elegir(f, registro)
      Estacion.Opcion(f, "AnularToolStripMenuItem1").PerformClick()
      Assert.Equal({CObj(True), 0D}, {Celda(f, registro, "ANULADO"), Stock(1)})
      Estacion.Elegir(f, registro)
      Estacion.Opcion(f, "RevertirAnularToolStripMenuItem2").PerformClick()
      Assert.Equal({CObj(False), -9500D}, {Celda(f, registro, "ANULADO"), Stock(1)})
      Assert.Equal({"Está seguro que desea anular el registro?", "El registro ha sido anulado.",
                    "Está seguro que desea revertir la anulación del registro?", "La anulación ha sido revertida."}, d.Mensajes)
   End Sub

   <Fact>
   Public Sub Establece_el_numero_de_remito_e_imprime_el_tique()
      Preparar("ELVEDOR_TEST_INTERNOS_REMITO")
      Dim registro = Tique(Date.Today, 1)
      Dim f = Abrir()
      respuesta = Sub(x)
                     Llenar(x, "txtNumero_remito", "R-77")
                     Pulsar(x, "cmdGrabar")
                  End Sub
      ' Without the right to modify tickets the number stays.
      Estacion.Modificar(False)
      Estacion.Opcion(f, "NúmeroDeRemitoToolStripMenuItem").PerformClick()
      Assert.Equal("R-1", Celda(f, registro, "NUMERO_REMITO"))
      Estacion.Modificar(True)
      Estacion.Opcion(f, "NúmeroDeRemitoToolStripMenuItem").PerformClick()
      Assert.Equal("R-77", Celda(f, registro, "NUMERO_REMITO"))
      Estacion.Elegir(f, registro)
      Estacion.Opcion(f, "ImprimirToolStripButton").PerformClick()
      Assert.Equal(registro, copias.Single().Rows(0)("REGISTRO"))
      Assert.Equal({"No tiene permisos para realizar esta operación.", "El registros han sido actualizado."}, d.Mensajes)
   End Sub

End Class
