Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports ELVEDOR
Imports TelvoRo
Imports ZenlaNix
Imports Xunit
Imports Tests.Dialogos

''' <summary>
''' The station's purchase tickets and the program's windows (see Preparar in ImpresionTests.vb).
''' </summary>
Partial Friend Class Estacion

   ''' <summary>A station (Preparar) with supplier 7 and raw material YV1 kept in warehouse 1.</summary>
   Public Shared Sub Compras(nombre As String)
      Preparar(nombre)
      ' Supplier 7 with operator number K-123, YV1 priced at 85, warehouse 1 and YV1's place in it
      ' all go in one transaction; Tique below names each of them.
      BaseDatos.EnTransaccion(Sub(trs)
                                 TiquesBasculaComprasTests.Proveedor(trs, 7, "K-123")
                                 MaestrosTests.MateriaPrima(trs, "YV1", 85D, #3/1/2023#)
                                 oTABLA_ALMACENES.INSERT(trs, 1, "SECADERO")
                                 oTABLA_ITEMS_VENTA_ALMACENES.INSERT(trs, "YV1", 1, -1, -1, #1/1/2023#, Nothing)
                              End Sub)
   End Sub

   ''' <summary>Gives SUPERVISORES, the group of OPERADOR_A, the right to modify scale tickets, or takes it away.</summary>
   Public Shared Sub Modificar(permitido As Boolean)
      ' Of the five flags only the third follows permitido; the other four stay True, so only the
      ' right to modify changes.
      BaseDatos.EnTransaccion(Sub(trs) oSEGURIDAD_PERMISOS.UPDATE(trs, "SUPERVISORES", "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA", True, True, permitido, True, True))
   End Sub

   ''' <summary>A purchase ticket of supplier 7 with YV1 into warehouse 1, as the final weighing records it.</summary>
   Public Shared Function Tique(fecha As Date, numero As Integer, neto As Decimal) As Integer
      Dim registro As Integer
      ' The gross weight is always 15200 and the tare 15200 - neto, so both net weights equal
      ' neto: for 9500 the tare is 5700. The producer's amount is neto * 85, so 807500 for 9500.
      BaseDatos.EnTransaccion(Sub(trs) registro = oTIQUES_BASCULA.INSERT(trs, fecha, 1, numero, Module2.TiposProductorMateriaPrimaENUM.Proveedor, 7, "ROMERO HUGO", 2, "K-123", "YV1", 15200D, 15200D - neto, 0D, neto, neto,
                                       fecha, fecha, 85D, #3/1/2023#, Module2.TiposPrecioMateriaPrimaENUM.PRECIO_DE_COMPRA, "PEREZ", "AB123CD", "", "R-1",
                                       Module2.TiposCosechadorENUM.PersonalPropio, Integer.MinValue, "", neto * 85D, 0D, 0D, Decimal.MinValue, Date.MinValue, Date.MinValue,
                                       Module2.TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE, 0D, 0D, Integer.MinValue, "", 1, "L-1", mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM.CONTROLA_FACTURACION))
      Return registro
   End Function

   ''' <summary>The main window (the user's menu), and the list its menu item opens as its child.</summary>
   Public Shared Function Abrir(ByRef menu As frmMenu, item As String) As Form
      ' A new frmMenu is made on each call and handed back through menu, so the test class can
      ' dispose it.
      menu = New frmMenu
      menu.Show()
      Opcion(menu, item).PerformClick()
      ' Single fails the test unless exactly one child window is open after the click.
      Return menu.MdiChildren.Single()
   End Function

   ''' <summary>The toolbar button or menu item of that name, at any depth.</summary>
   Public Shared Function Opcion(f As Control, nombre As String) As ToolStripItem
      ' Breadth-first search: drop-down children are appended to the same list as it is walked, so
      ' an item found at any depth is returned.
      Dim items As New List(Of ToolStripItem)
      ' Find with True searches nested controls, so a ToolStrip1 inside containers is found too.
      For Each ts In f.Controls.Find("ToolStrip1", True).OfType(Of ToolStrip)()
         items.AddRange(ts.Items.Cast(Of ToolStripItem))
      Next
      Dim i = 0
      ' The While re-reads Count on each pass because the list grows inside the loop; a For Each
      ' over it would throw once items were added.
      While i < items.Count
         If items(i).Name = nombre Then Return items(i)
         If TypeOf items(i) Is ToolStripDropDownItem Then items.AddRange(CType(items(i), ToolStripDropDownItem).DropDownItems.Cast(Of ToolStripItem))
         i += 1
      End While
      ' Nothing when no item has that name; a caller's PerformClick would then throw.
      Return Nothing
   End Function

   ''' <summary>The registros the list shows, in its order.</summary>
   Public Shared Function Lista(f As Form) As Integer()
      ' The dgcRegistro cell of each grid row, read in the grid's current row order.
      Return Control(Of DataGridView)(f, "dg").Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("dgcRegistro").Value)).ToArray()
   End Function

   ''' <summary>Makes the ticket of that registro the list's current and only selected row.</summary>
   Public Shared Sub Elegir(f As Form, registro As Integer)
      Dim dg = Control(Of DataGridView)(f, "dg")
      ' Single fails the test if no row, or more than one, holds that registro.
      Dim fila = dg.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("dgcRegistro").Value) = registro)
      dg.ClearSelection()
      ' Setting CurrentCell moves the current row to the ticket; the row is then marked selected
      ' as well.
      dg.CurrentCell = fila.Cells("dgcRegistro")
      fila.Selected = True
   End Sub

   ''' <summary>One column of a ticket as stored.</summary>
   Public Shared Function Columna(tabla As String, registro As Integer, columna_ As String) As Object
      ' A connection of its own, opened apart from BaseDatos' transactions, reads the value as
      ' stored.
      Using cnn As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
         cnn.Open()
         Using cmd As New SqlCommand("SELECT " & columna_ & " FROM " & tabla & " WHERE REGISTRO = @REGISTRO", cnn)
            cmd.Parameters.AddWithValue("@REGISTRO", registro)
            ' ExecuteScalar gives DBNull for a NULL column and Nothing when no row has that
            ' REGISTRO.
            Return cmd.ExecuteScalar()
         End Using
      End Using
   End Function

End Class

''' <summary>
''' Menu "Tiques" > "Tiques de compra" (frmMovimientos_tiques_bascula_salidas), as OPERADOR_A: each
''' job on the list, its dialogs answered by Dialogos, and what the list shows afterwards.
''' </summary>
Public Class TiquesCompraTests
   Implements IDisposable

   ''' <summary>
   ''' Set by Estacion.Abrir through its ByRef argument and disposed in Dispose.
   ''' </summary>
   Private menu As frmMenu
   ''' <summary>What the next modal dialog gets; message boxes are answered Yes and kept.</summary>
   Private respuesta As Action(Of Form) = Sub(f) f.Close()
   ''' <summary>
   ''' The lambda reads respuesta each time it runs, so a test that assigns a new answer changes
   ''' what the next dialog gets.
   ''' </summary>
   Private ReadOnly d As New Dialogos(Sub(f) respuesta(f))

   Public Sub Dispose() Implements IDisposable.Dispose
      ' The list leaves the ticket dialog that the licence refused undisposed; left to Mono's finalizer, its Dispose stalls the runner's end.
      For Each f In d.Formularios
         f.Dispose()
      Next
      ' menu is still Nothing when a test fails before Abrir.
      If menu IsNot Nothing Then menu.Dispose()
      ' d is disposed after the forms it kept.
      d.Dispose()
   End Sub

   ''' <summary>The answer given once the timer's turn is over, for dialogs that open others (searches, messages).</summary>
   Private Shared Function Luego(r As Action(Of Form)) As Action(Of Form)
      ' BeginInvoke posts r to the dialog's message queue instead of running it at once, so r runs
      ' from the dialog's own loop and any window it opens is met as a further dialog.
      Return Sub(o) o.BeginInvoke(Sub() r(o))
   End Function

   ''' <summary>The user selects every row of the list.</summary>
   Private Shared Sub Todos(f As Form)
      ' Only the selection changes, not CurrentCell, so commands that act on the selection get
      ' every ticket.
      For Each fila As DataGridViewRow In Control(Of DataGridView)(f, "dg").Rows
         fila.Selected = True
      Next
   End Sub

   ''' <summary>Answers the dialog of a new ticket: ticket 01-5 of today (15200 in, 5700 out, YV1 of supplier 7 at 85, own crew)
   ''' saved first without a driver, then with PEREZ; the warehouse list is accepted.</summary>
   Private Shared Function Grabar() As Action(Of Form)
      Return Sub(o)
                ' The warehouse search that the ticket form opens is accepted at once; any other
                ' dialog is the ticket form itself.
                If o.Name = "frmBuscar_almacenes" Then Aceptar(o) : Exit Sub
                ' Filled through BeginInvoke, so the form has finished showing before its fields
                ' are set.
                o.BeginInvoke(Sub()
                                 Dim fecha = Format(Date.Today, "dd/MM/yyyy")
                                 Control(Of ComboBox)(o, "txtTipo_productor").SelectedValue = CByte(Module2.TiposProductorMateriaPrimaENUM.Proveedor)
                                 Control(Of ComboBox)(o, "txtTipo_precio_materia_prima").SelectedValue = CByte(Module2.TiposPrecioMateriaPrimaENUM.PRECIO_DE_COMPRA)
                                 Control(Of ComboBox)(o, "txtTipo_cosechador").SelectedValue = CByte(Module2.TiposCosechadorENUM.PersonalPropio)
                                 Control(Of ComboBox)(o, "txtTipo_costo_cuadrillero").SelectedValue = CByte(Module2.TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE)
                                 ' Pairs of control name and text, taken two at a time by the
                                 ' loop; gross 15200 less tare 5700 gives the net 9500.
                                 Dim campos = {"txtFecha", fecha, "txtNumero_bascula", "01", "txtNumero_tique", "5", "txtCodigo", "YV1", "txtNumero_proveedor", "7",
                                               "txtConductor", "", "txtPeso_entrada", "15200", "txtFecha_entrada", fecha & " 08:00", "txtPeso_salida", "5700",
                                               "txtPorcentaje_desperdicio", "0", "txtFecha_salida", fecha & " 09:00", "txtPeso_neto2", "9500",
                                               "txtPrecio_materia_prima", "85", "txtFecha_precio_materia_prima", "01/03/2023"}
                                 For i = 0 To campos.Length - 1 Step 2
                                    Control(Of Control)(o, campos(i)).Text = campos(i + 1)
                                 Next
                                 ' The user leaves the net weight box: the form totals the ticket.
                                 GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Control(Of TextBox)(o, "txtPeso_neto2"), {EventArgs.Empty})
                                 ' With the driver empty, this save is refused with "Identifique
                                 ' el conductor.".
                                 Pulsar(o, "cmdGrabar")
                                 Control(Of TextBox)(o, "txtConductor").Text = "PEREZ"
                                 ' With a driver, the second save gets as far as the licence
                                 ' check.
                                 Pulsar(o, "cmdGrabar")
                              End Sub)
             End Sub
   End Function

   ''' <summary>
   ''' The licence refuses both saves of the ticket dialog, each with the date the form gives: the recorded ticket of today
   ''' changed (its driver cleared, then GOMEZ; the lot the setup gave it cleared, YV1 keeps none) and a new ticket of
   ''' today. Nothing is written. What the saves do behind the check is in TiquesBasculaComprasTests.
   ''' </summary>
   <Fact>
   Public Sub Un_tique_cambiado_y_uno_nuevo_se_rechazan_por_la_licencia()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_GRABAR")
      ' Ticket 1 of today, net 9500, driver PEREZ.
      Dim registro = Estacion.Tique(Date.Today, 1, 9500D)
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      Dim mostrado = ""
      ' Records what the dialog loaded (date, ticket number, driver), then clears the driver and
      ' the lot: the first save fails for lack of a driver, and the second, with GOMEZ, at the
      ' licence.
      respuesta = Sub(o)
                     If o.Name = "frmBuscar_almacenes" Then Aceptar(o) : Exit Sub
                     o.BeginInvoke(Sub()
                                      mostrado = Control(Of MaskedTextBox)(o, "txtFecha").Text & " " & Control(Of TextBox)(o, "txtNumero_tique").Text & " " & Control(Of TextBox)(o, "txtConductor").Text
                                      Control(Of TextBox)(o, "txtConductor").Text = ""
                                      Control(Of TextBox)(o, "txtNumero_lote").Text = ""
                                      Pulsar(o, "cmdGrabar")
                                      Control(Of TextBox)(o, "txtConductor").Text = "GOMEZ"
                                      Pulsar(o, "cmdGrabar")
                                   End Sub)
                  End Sub
      Estacion.Opcion(f, "ModificarToolStripButton1").PerformClick()
      ' The ticket number is shown padded to eight digits, so 1 appears as 00000001.
      Assert.Equal(Format(Date.Today, "dd/MM/yyyy") & " 00000001 PEREZ", mostrado)
      ' The stored driver is still PEREZ: neither save wrote anything.
      Assert.Equal("PEREZ", Estacion.Columna("TIQUES_BASCULA", registro, "CONDUCTOR"))
      ' Refused by the licence, the list leaves the dialog undisposed: "Nuevo" shows the same window again.
      d.Formularios.Clear()
      respuesta = Grabar()
      Estacion.Opcion(f, "NuevoToolStripButton1").PerformClick()
      ' Scale 1, ticket 5 is what Grabar typed; no such ticket exists after the refusal.
      Assert.False(oTIQUES_BASCULA.EXISTE(1, 5))
      Assert.Equal({registro}, Estacion.Lista(f))
      ' Two messages for each of the two dialogs, in order, so the even positions hold the driver
      ' message and the odd ones the licence refusal.
      Assert.Equal(4, d.Mensajes.Count)
      Assert.Equal({"Identifique el conductor."}, d.Mensajes.Where(Function(m, i) i Mod 2 = 0).Distinct())
      Assert.All(d.Mensajes.Where(Function(m, i) i Mod 2 = 1), Sub(m) Assert.StartsWith("La fecha excede la licencia de uso.", m))
   End Sub

   <Fact>
   Public Sub Imprime_el_tique_en_el_visor()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_IMPRIMIR")
      Dim registro = Estacion.Tique(Date.Today, 1, 9500D)
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      ' Object, because the value comes from a DataRow untyped.
      Dim copia As Object = Nothing
      ' Read while the viewer shows it: printing closes the report after.
      respuesta = Sub(o)
                     ' The viewer's report source is cast to ReportDocument so that its subreports
                     ' and their data can be reached.
                     Dim informe = CType(Control(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)(o, "crv").ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                     ' The first row of the TIQUE1 subreport's COPIAS table carries the REGISTRO
                     ' of the ticket printed.
                     copia = informe.Subreports("TIQUE1").Database.Tables("COPIAS").DataSource.Rows(0)("REGISTRO")
                     o.Close()
                  End Sub
      ' The test reads the row inside respuesta, while the viewer is still open.
      Estacion.Opcion(f, "ImprimirToolStripButton").PerformClick()
      Assert.Equal(registro, copia)
   End Sub

   <Fact>
   Public Sub Borra_el_tique()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_BORRAR")
      Dim registro = Estacion.Tique(Date.Today, 1, 9500D)
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      ' The delete acts on the one ticket the list shows; its confirmation, answered Yes, counts 1
      ' registro.
      Estacion.Opcion(f, "BorrarToolStripButton1").PerformClick()
      Assert.Equal({"Está seguro que desea borrar 1 registros ?", "El registro ha sido borrado."}, d.Mensajes)
      Assert.Empty(Estacion.Lista(f))
      ' Scale 1, ticket 1 is the ticket Estacion.Tique recorded.
      Assert.False(oTIQUES_BASCULA.EXISTE(1, 1))
   End Sub

   <Fact>
   Public Sub Anula_el_tique_y_revierte_la_anulacion()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_ANULAR")
      Dim registro = Estacion.Tique(Date.Today, 1, 9500D)
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      ' The annulment dialog gets its reason in txtObservaciones and is accepted.
      respuesta = Sub(o) Aceptar(o, "txtObservaciones", "CAMION EQUIVOCADO")
      Estacion.Opcion(f, "AnularToolStripMenuItem1").PerformClick()
      Assert.True(oTIQUES_BASCULA.SELECT_ANULADO(registro))
      Estacion.Elegir(f, registro)
      Estacion.Opcion(f, "RevertirAnularToolStripMenuItem2").PerformClick()
      Assert.False(oTIQUES_BASCULA.SELECT_ANULADO(registro))
      ' A confirmation and a result for each of the two commands, in the order they ran.
      Assert.Equal({"Está seguro que desea anular el registro?", "El registro ha sido anulado.",
                    "Está seguro que desea revertir la anulación del registro?", "La anulación ha sido revertida."}, d.Mensajes)
      ' The annulled ticket stays on the list.
      Assert.Equal({registro}, Estacion.Lista(f))
   End Sub

   <Fact>
   Public Sub Establece_el_precio_y_el_costo_de_cuadrilla_de_los_elegidos()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_PRECIO")
      Dim registro = Estacion.Tique(Date.Today, 1, 9500D)
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      respuesta = Sub(o)
                     Control(Of ComboBox)(o, "txtTipo_precio_materia_prima").SelectedValue = CByte(Module2.TiposPrecioMateriaPrimaENUM.PRECIO_PREDETERMINADO_MANUAL)
                     ' A manual price of 90, with its date, for the ticket that the list shows
                     ' selected.
                     Aceptar(o, "txtPrecio_materia_prima", "90", "txtFecha_precio_materia_prima", "01/10/2023")
                  End Sub
      Estacion.Opcion(f, "ActualizarPrecioMateriaPrimaToolStripMenuItem").PerformClick()
      Estacion.Elegir(f, registro)
      respuesta = Sub(o)
                     Control(Of ComboBox)(o, "txtTipo_costo_cuadrillero").SelectedValue = CByte(Module2.TiposCostoCuadrilleroENUM.Costo)
                     ' A crew cost of 2 per kg, with a starting date and an expiry date.
                     Aceptar(o, "txtCosto_cuadrillero", "2", "txtFecha_costo_cuadrillero", "01/10/2023", "txtFecha_vence_costo_cuadrillero", "31/12/2030")
                  End Sub
      Estacion.Opcion(f, "ActualizarCostoCuadrilleroToolStripMenuItem").PerformClick()
      ' Worked totals: 9500 * 90 = 855000 for the producer and 9500 * 2 = 19000 for the crew.
      Assert.Equal({855000D, 2D, 19000D}, {"IMPORTE_TOTAL", "COSTO_CUADRILLERO", "IMPORTE_TOTAL_CUADRILLERO"}.Select(Function(c) CDec(Estacion.Columna("TIQUES_BASCULA", registro, c))))
      Assert.Equal({registro}, Estacion.Lista(f))
      ' A price type that takes no price and a crew cost of type "Otro": the dialogs leave price, cost and dates empty.
      Estacion.Elegir(f, registro)
      respuesta = Sub(o)
                     ' NO_APLICA takes no price, so the dialog is accepted with nothing else
                     ' filled in.
                     Control(Of ComboBox)(o, "txtTipo_precio_materia_prima").SelectedValue = CByte(Module2.TiposPrecioMateriaPrimaENUM.NO_APLICA)
                     Aceptar(o)
                  End Sub
      Estacion.Opcion(f, "ActualizarPrecioMateriaPrimaToolStripMenuItem").PerformClick()
      Estacion.Elegir(f, registro)
      respuesta = Sub(o)
                     ' Type Otro takes no cost, so this dialog too is accepted as it stands.
                     Control(Of ComboBox)(o, "txtTipo_costo_cuadrillero").SelectedValue = CByte(Module2.TiposCostoCuadrilleroENUM.Otro)
                     Aceptar(o)
                  End Sub
      Estacion.Opcion(f, "ActualizarCostoCuadrilleroToolStripMenuItem").PerformClick()
      ' Four dialogs, each with a confirmation for 1 ticket and a count of 1 updated.
      Assert.Equal(Enumerable.Repeat({"Está seguro que desea modificar 1 registros?", "Se han actualizado 1 registros."}, 4).SelectMany(Function(m) m), d.Mensajes)
      ' Each amount, price and date column is NULL, so Columna gives DBNull.
      Assert.All({"PRECIO_MATERIA_PRIMA", "FECHA_PRECIO_MATERIA_PRIMA", "IMPORTE_TOTAL", "COSTO_CUADRILLERO", "IMPORTE_TOTAL_CUADRILLERO"},
                 Sub(c) Assert.IsType(Of DBNull)(Estacion.Columna("TIQUES_BASCULA", registro, c)))
      ' The list totals the NULL amounts as nothing, and opens again from the menu.
      f.Close()
      ' The same menu item opens the list again; Single holds because the closed list is no longer
      ' a child.
      Estacion.Opcion(menu, "TiquesDeCompraToolStripMenuItem1").PerformClick()
      Dim lista = CType(menu.MdiChildren.Single(), frmMovimientos_tiques_bascula_salidas)
      Assert.Equal({registro}, Estacion.Lista(lista))
      ' Totals use a dot for thousands and a comma for decimals, so 9500 shows as 9.500,00, and
      ' NULL amounts count as 0,00.
      Assert.Equal({"TOTAL PESO: 9.500,00", "TOTAL PRODUCTOR: 0,00", "TOTAL CUADRILLERO: 0,00"},
                   {lista.TotalPesoNeto2ToolStripStatusLabel2.Text, lista.ImporteTotalProductorToolStripStatusLabel3.Text, lista.ImporteTotalCuadrilleroToolStripStatusLabel2.Text})
   End Sub

   <Fact>
   Public Sub Recalcula_el_peso_neto_II_y_paga_el_servicio_de_cosecha()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_COSECHA")
      ' Tickets 1 and 2 of today, with nets 9500 and 8000.
      Dim registros = {Estacion.Tique(Date.Today, 1, 9500D), Estacion.Tique(Date.Today, 2, 8000D)}
      ' Every ticket gets a crew cost of 2, so both have a crew total that the harvest payment can
      ' draw on.
      BaseDatos.EnTransaccion(Sub(trs) Call New SqlCommand("UPDATE TIQUES_BASCULA SET COSTO_CUADRILLERO = 2", trs.Connection, trs).ExecuteNonQuery())
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      Todos(f)
      ' Net II at 90 percent, rounded to a multiple of 20.
      respuesta = Sub(o) Aceptar(o, "txtPorcentaje", "90", "txtCantidad_multiplo", "20")
      Estacion.Opcion(f, "ActualizarPesoNeto2ToolToolStripMenuItem1").PerformClick()
      ' 9500 * 0.9 = 8550, which becomes the multiple of 20 8560; 8000 * 0.9 = 7200 is already a
      ' multiple.
      Assert.Equal({8560D, 7200D}, registros.Select(Function(r) oTIQUES_BASCULA.SELECT_PESO_NETO2(r)))
      Todos(f)
      ' Luego is used because the form opens message boxes: the first save, with no amount per kg,
      ' is refused before 0,5 and a description are given.
      respuesta = Luego(Sub(o)
                           Pulsar(o, "cmdGrabar")
                           Control(Of TextBox)(o, "txtImporte_unitario").Text = "0,5"
                           Control(Of TextBox)(o, "txtDescripcion").Text = "COSECHA OCTUBRE"
                           Pulsar(o, "cmdGrabar")
                        End Sub)
      Estacion.Opcion(f, "PagoServicioDeCosechaToolStripMenuItem").PerformClick()
      ' After the first two messages come the refusal of the empty amount and the closing message.
      Assert.Equal({"Importe por kg inválido.", "Proceso concluido."}, d.Mensajes.Skip(2))
      ' The payment is net II times 0,5: 8560 * 0.5 = 4280 and 7200 * 0.5 = 3600.
      Assert.Equal({4280D, 3600D}, registros.Select(Function(r) CDec(Estacion.Columna("TIQUES_BASCULA", r, "IMPORTE_PAGADO_CUADRILLERO"))))
      Assert.Equal(registros, Estacion.Lista(f))
      ' With its crew cost cleared, the second has no crew total: the payment leaves it out and says so.
      BaseDatos.EnTransaccion(Sub(trs) oTIQUES_BASCULA.UPDATE_COSTO_CUADRILLERO(trs, registros(1), Decimal.MinValue, Nothing, Nothing, Module2.TiposCostoCuadrilleroENUM.Otro))
      Estacion.Elegir(f, registros(1))
      respuesta = Luego(Sub(o)
                           Control(Of TextBox)(o, "txtImporte_unitario").Text = "0,5"
                           Control(Of TextBox)(o, "txtDescripcion").Text = "COSECHA NOVIEMBRE"
                           Pulsar(o, "cmdGrabar")
                        End Sub)
      Estacion.Opcion(f, "PagoServicioDeCosechaToolStripMenuItem").PerformClick()
      ' Index 4 is the first message of this second payment, after the four of the first.
      Assert.StartsWith("El importe total de costo de cosecha en el tique Nº 01-00000002 es inferior al pago establecido.", d.Mensajes(4))
      Assert.Equal({"Proceso concluido."}, d.Mensajes.Skip(5))
      ' The second ticket keeps the 3600 paid the first time.
      Assert.Equal(3600D, CDec(Estacion.Columna("TIQUES_BASCULA", registros(1), "IMPORTE_PAGADO_CUADRILLERO")))
   End Sub

   <Fact>
   Public Sub Borra_e_inserta_el_asiento_de_stock()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_STOCK")
      Dim registro = Estacion.Tique(Date.Today, 1, 9500D)
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      ' Acts on the one ticket the list shows.
      Estacion.Opcion(f, "BorrarAsientoDeStockToolStripMenuItem1").PerformClick()
      Assert.False(oTIQUES_BASCULA.EXISTE_ASIENTO_STOCK(registro))
      ' With its entry gone, warehouse 1 holds no YV1.
      Assert.Equal(0D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Estacion.Elegir(f, registro)
      Estacion.Opcion(f, "InsertarAsientoDeStockToolStripMenuItem1").PerformClick()
      ' Inserting the entry again restores the 9500 net to warehouse 1.
      Assert.Equal(9500D, oASIENTOS_STOCK.SELECT_STOCK_ACTUAL("YV1", 1, ""))
      Assert.Equal({registro}, Estacion.Lista(f))
   End Sub

   <Fact>
   Public Sub Establece_los_numeros_de_remito_de_operador_INYM_y_de_lote()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_NUMEROS")
      Dim registro = Estacion.Tique(Date.Today, 1, 9500D)
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      ' The delivery-note dialog is given R-7 and saved.
      respuesta = Sub(o)
                     Control(Of TextBox)(o, "txtNumero_remito").Text = "R-7"
                     Pulsar(o, "cmdGrabar")
                  End Sub
      ' Without the right to modify tickets the number stays.
      Estacion.Modificar(False)
      Estacion.Opcion(f, "NúmeroDeRemitoToolStripMenuItem").PerformClick()
      ' Estacion.Tique recorded R-1, and it is unchanged.
      Assert.Equal("R-1", oTIQUES_BASCULA.SELECT_NUMERO_REMITO(registro))
      Estacion.Modificar(True)
      ' Now that the right is given back, the same answer saves R-7.
      Estacion.Opcion(f, "NúmeroDeRemitoToolStripMenuItem").PerformClick()
      Estacion.Elegir(f, registro)
      respuesta = Sub(o)
                     ' K-999 is typed into txtNumero_opeador and saved.
                     Control(Of TextBox)(o, "txtNumero_opeador").Text = "K-999"
                     Pulsar(o, "cmdGrabar")
                  End Sub
      Estacion.Opcion(f, "EstablecerNúmeroDeOperadorINYMToolStripMenuItem").PerformClick()
      Estacion.Elegir(f, registro)
      respuesta = Sub(o)
                     ' L-2 replaces the lot L-1 that Estacion.Tique recorded.
                     Control(Of TextBox)(o, "txtNumero_lote").Text = "L-2"
                     Pulsar(o, "cmdGrabar")
                  End Sub
      Estacion.Opcion(f, "NúmeroDeLoteToolStripMenuItem").PerformClick()
      Assert.Equal("R-7", oTIQUES_BASCULA.SELECT_NUMERO_REMITO(registro))
      Assert.Equal("K-999", oTIQUES_BASCULA.SELECT_NUMERO_OPERADOR(registro))
      Assert.Equal("L-2", oTIQUES_BASCULA.SELECT_NUMERO_LOTE(registro))
      Assert.Equal({registro}, Estacion.Lista(f))
   End Sub

   <Fact>
   Public Sub Lista_los_de_hoy_la_semana_el_mes_el_anio_y_la_busqueda()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_LISTA")
      Dim hoy = Estacion.Tique(Date.Today, 1, 9500D)
      ' viejo is ticket 2, dated earlier than the current year, with net 8000.
      Dim viejo = Estacion.Tique(#3/15/2023#, 2, 8000D)
      ' viejo's raw material becomes HV10, so that a search by material tells the two tickets
      ' apart.
      BaseDatos.EnTransaccion(Sub(trs)
                                 MaestrosTests.MateriaPrima(trs, "HV10", 85D, #3/1/2023#)
                                 Dim cmd As New SqlCommand("UPDATE TIQUES_BASCULA SET CODIGO_MATERIA_PRIMA = 'HV10' WHERE REGISTRO = @REGISTRO", trs.Connection, trs)
                                 cmd.Parameters.AddWithValue("@REGISTRO", viejo)
                                 cmd.ExecuteNonQuery()
                              End Sub)
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      ' Opened from the menu, the list shows only today's ticket.
      Assert.Equal({hoy}, Estacion.Lista(f))
      ' Week, month, year and today all include today's ticket and leave out viejo.
      For Each filtro In {"FiltroEstaSemanaToolStripMenuItem", "FiltroEsteMesToolStripMenuItem", "FiltroEsteAñoToolStripMenuItem", "FiltroHoyToolStripMenuItem"}
         Estacion.Opcion(f, filtro).PerformClick()
         Assert.Equal({hoy}, Estacion.Lista(f))
      Next
      ' A date range that covers only viejo's date finds viejo alone.
      respuesta = Sub(b) Aceptar(b, "txtFecha_desde", "01/03/2023", "txtFecha_hasta", "31/03/2023")
      Estacion.Opcion(f, "BuscarParametrizadoToolStripMenuItem").PerformClick()
      Assert.Equal({viejo}, Estacion.Lista(f))
      respuesta = Sub(b)
                     ' Searching for YV1 finds only today's ticket, since viejo now carries HV10.
                     Control(Of ComboBox)(b, "txtCodigo_materia_prima").SelectedValue = "YV1"
                     Aceptar(b)
                  End Sub
      Estacion.Opcion(f, "BuscarParametrizadoToolStripMenuItem").PerformClick()
      Assert.Equal({hoy}, Estacion.Lista(f))
      ' Neither search that found tickets showed a message.
      Assert.Empty(d.Mensajes)
      ' PEREZ drove both: a search for another driver finds none.
      respuesta = Sub(b) Aceptar(b, "txtConductor", "GOMEZ")
      Estacion.Opcion(f, "BuscarParametrizadoToolStripMenuItem").PerformClick()
      Assert.Empty(Estacion.Lista(f))
      ' An empty result is announced once.
      Assert.Equal({"No se encontraron registros."}, d.Mensajes)
   End Sub

   <Fact>
   Public Sub Un_multiplo_cero_no_recalcula_el_peso_neto_II()
      Estacion.Compras("ELVEDOR_TEST_COMPRA_MULTIPLO_CERO")
      Dim registro = Estacion.Tique(Date.Today, 1, 9500D)
      Dim f = Estacion.Abrir(menu, "TiquesDeCompraToolStripMenuItem1")
      Todos(f)
      ' Luego is used because each press with multiple 0 opens a message box; Cancelar then closes
      ' the dialog without saving.
      respuesta = Luego(Sub(o)
                           Control(Of TextBox)(o, "txtPorcentaje").Text = "90"
                           Control(Of TextBox)(o, "txtCantidad_multiplo").Text = "0"
                           Pulsar(o, "cmdCalclar")
                           Pulsar(o, "cmdAceptar")
                           Pulsar(o, "cmdCancelar")
                        End Sub)
      Estacion.Opcion(f, "ActualizarPesoNeto2ToolToolStripMenuItem1").PerformClick()
      ' Both Calcular and Aceptar refuse the zero multiple, one message each.
      Assert.Equal({"Cantidad múltiplo inválido.", "Cantidad múltiplo inválido."}, d.Mensajes)
      ' Net II stays at the 9500 net that Estacion.Tique recorded.
      Assert.Equal(9500D, oTIQUES_BASCULA.SELECT_PESO_NETO2(registro))
   End Sub

End Class
