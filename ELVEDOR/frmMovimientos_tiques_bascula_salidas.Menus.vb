' Context-menu handlers for the scale-ticket grid that write changes to selected tickets in the
' database and then refresh the grid from it. Each handler reads record numbers from the grid's
' dgcRegistro cell, often collects a new value through a dialog form, and writes through
' oTIQUES_BASCULA inside a SqlTransaction on its own connection. After the commit, most handlers
' remove the stale row through bsRegistros, import a freshly queried copy filtered by
' mDB.REGISTRO_CUIT and REGISTRO into dtREGISTROS, and move bsRegistros onto it. The net-weight
' handler instead reloads every row in the table. The grid, bsRegistros and dtREGISTROS are shared
' by all handlers, so the database write has to finish before the reload reads it back.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports System.IO.Ports

Imports System.Net.Mail
Imports System.Net.Mime

Imports TelvoRo
Imports AlnoNor

Partial Public Class frmMovimientos_tiques_bascula_salidas
    Inherits System.Windows.Forms.Form

#Region "MENÚ(S)" '--------------------------------------------------------------------
    Private Sub ActualizarPesoNeto2ToolToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ActualizarPesoNeto2ToolToolStripMenuItem1.Click
        ' The handler works on SelectedRows, so it proceeds if either a selection or at least a
        ' current row exists.
        If Me.dg.SelectedRows.Count = 0 AndAlso Me.dg.CurrentRow Is Nothing Then Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarError("No ha seleccionado los registros.", "MOVIMIENTOS > TIQUES DE BASCULA > Modificar peso neto II.", "", Nothing) : Exit Sub
        ' With no explicit selection, the current row is selected so that the loops below, which
        ' only walk SelectedRows, still have one record to process.
        If Me.dg.SelectedRows.Count = 0 Then Me.dg.CurrentRow.Selected = True

        With frmMovimientos_tiques_actualiza_peso_neto2
            ' Clone copies only the schema, so the dialog receives a table that has the grid's
            ' columns but holds just the chosen records.
            Dim dt As DataTable = Me.dtREGISTROS.Clone

            For Each dgvRow As DataGridViewRow In Me.dg.SelectedRows
                ' Rows.Find looks the record up by primary key, so dtREGISTROS must have its key
                ' on the record number for this copy to work.
                dt.ImportRow(Me.dtREGISTROS.Rows.Find(CInt(dgvRow.Cells("dgcRegistro").Value)))
            Next

            .PARAMETRO_DATATALBE_REGISTROS = dt
            ' The dialog reports its outcome through CANCELADO and its text boxes, which are read
            ' after ShowDialog returns.
            .ShowDialog()

            If Not .CANCELADO AndAlso MessageBox.Show("Esta acción producirá actualizaciones en " & Me.dg.SelectedRows.Count & " registros." & vbCrLf & vbCrLf & "Está seguro ?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' Both values are parsed before any connection is opened, so a parse failure
                ' throws without touching the database.
                Dim CantidadMultiplo As Integer = Integer.Parse(.txtCantidad_multiplo.Text)
                Dim Porcentaje As Decimal = Decimal.Parse(.txtPorcentaje.Text)

                ' All selected records share one transaction, and the commit runs only after the
                ' loop, so the new weights are committed together.
                Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    cnn.Open()
                    Dim trn As SqlClient.SqlTransaction = cnn.BeginTransaction

                    For Each dgvRow As DataGridViewRow In Me.dg.SelectedRows
                        Dim Registro As Integer = CInt(dgvRow.Cells("dgcRegistro").Value)
                        Dim PesoNeto1 As Decimal = CDec(dgvRow.Cells("dgcPeso_neto1").Value)

                        ' Example: a net weight 1 of 1000 at 93 percent gives 1000 * 93 / 100 =
                        ' 930.
                        Dim Peso_neto2_sin_redondear As Decimal = PesoNeto1 * Porcentaje / 100

                        Dim Peso_neto2 As Decimal

                        If Porcentaje <> 100 Then
                            ' The dialog accepts a multiple of 0 only at 100 percent, so the
                            ' multiple here is never 0.
                            If Fix(Peso_neto2_sin_redondear) Mod CantidadMultiplo >= 1 Then
                                Peso_neto2 = (System.Convert.ToInt32(Fix(Peso_neto2_sin_redondear)) \ CantidadMultiplo + 1) * CantidadMultiplo
                            Else
                                ' Already a multiple, for example 940 Mod 20 = 0, so only the
                                ' fractional part is dropped.
                                Peso_neto2 = Fix(Peso_neto2_sin_redondear)
                            End If
                        Else
                            ' At exactly 100 percent the original net weight is copied as it is,
                            ' with no truncation or rounding.
                            Peso_neto2 = PesoNeto1
                        End If
                        ' Each update runs inside the shared transaction opened above.
                        oTIQUES_BASCULA.UPDATE_PESO_NETO2(trn, Registro, Peso_neto2)
                    Next

                    trn.Commit()
                End Using

                ' The full table is copied before it is cleared, because the copy supplies the
                ' list of record numbers to reload.
                Dim DT_AUX As DataTable = Me.dtREGISTROS.Copy
                Me.dtREGISTROS.Rows.Clear()

                ' Every row, not only the updated ones, is queried again one at a time. Fill
                ' appends each result to the cleared dtREGISTROS, so the grid ends up showing the
                ' stored values.
                For Each drRow As DataRow In DT_AUX.Rows
                    Using da As New SqlClient.SqlDataAdapter(oTIQUES_BASCULA.SQL & " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA.REGISTRO = @REGISTRO", mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                        da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        da.SelectCommand.Parameters.AddWithValue("@REGISTRO", drRow("REGISTRO"))
                        da.Fill(Me.dtREGISTROS)
                    End Using
                Next

                ' Called only after the reload, so it runs over the refreshed rows.
                TOTALIZA()

                MessageBox.Show("Los registros han sido actualizados conforme al procentaje y considerando múltiplos de 20kg.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            ' Disposing the default form instance means the next use of
            ' frmMovimientos_tiques_actualiza_peso_neto2 gets a new form with fresh fields.
            .Dispose()
        End With
    End Sub
    Private Sub PagoServicioDeCosechaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PagoServicioDeCosechaToolStripMenuItem.Click
        ' This handler has no empty-selection check. With no selected rows both loops do nothing
        ' and the completion message still appears.
        With frmMovimientos_pago_costo_cosecha
            .ShowDialog()

            If Not .CANCELADO Then
                Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    cnn.Open()

                    ' Each record gets its own transaction on the shared connection, so records
                    ' paid before a later refusal stay committed.
                    For Each dgvRow As DataGridViewRow In Me.dg.SelectedRows
                        Dim Registro As Integer = CInt(dgvRow.Cells("dgcRegistro").Value)

                        ' SI EL TIQUE POSEE PAGO
                        ' Pongo estar línea de código para que selccie el tique y cargue sus datos en las funciones posteriores
                        ' Caso contrario se pisarían los datos.
                        oTIQUES_BASCULA.SELECT_TIPO_COSTO_CUADRILLERO(Registro)

                        ' The unit amount comes from the dialog and is the same for every record.
                        ' It is multiplied by each ticket's net weight 2.
                        Dim Importe_unitario As Decimal = Decimal.Parse(.txtImporte_unitario.Text)
                        Dim Importe_total_contenedor As Decimal = oTIQUES_BASCULA.SELECT_IMPORTE_TOTAL_CUADRILLERO(Registro)
                        ' Example: a unit amount of 0.05 and a net weight 2 of 12000 give 600,
                        ' passed to mDB.Redondeo with 2.
                        Dim Importe_a_pagar As Decimal = mDB.Redondeo(Importe_unitario * oTIQUES_BASCULA.SELECT_PESO_NETO2(Registro), 2)

                        ' A record is paid only when the ticket's total harvest cost covers the
                        ' amount. Example: a total of 550 against 600 skips the record.
                        If Importe_total_contenedor >= Importe_a_pagar Then
                            Dim trn As SqlClient.SqlTransaction = cnn.BeginTransaction

                            oTIQUES_BASCULA.UPDATE_IMPORTE_PAGADO_CUADRILLERO(trn, Registro, Importe_a_pagar, .txtDescripcion.Text)
                            trn.Commit()
                        Else
                            ' Answering No leaves the whole handler at once. Answering Yes moves
                            ' on to the next record and leaves the skipped one unchanged.
                            If MessageBox.Show("El importe total de costo de cosecha en el tique Nº " & Format(oTIQUES_BASCULA.SELECT_NUMERO_BASCULA(Registro), "00") & "-" & Format(oTIQUES_BASCULA.SELECT_NUMERO_TIQUE(Registro), "00000000") & " es inferior al pago establecido." & vbCrLf & "El registro ha sido omitido de las actualizacoines." & vbCrLf & vbCrLf & "Continúa el proceso de actaulización de registros?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
                        End If
                    Next

                    ' The second pass refreshes every selected row, paid or skipped, by removing
                    ' the bound item and importing a freshly queried copy.
                    For Each dgvRow As DataGridViewRow In Me.dg.SelectedRows
                        Dim Registro As Integer = CInt(dgvRow.Cells("dgcRegistro").Value)
                        Me.bsRegistros.Remove(dgvRow.DataBoundItem)

                        Dim Str_SQL As String = oTIQUES_BASCULA.SQL & _
                                                 " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                                       "TIQUES_BASCULA.REGISTRO = @REGISTRO"

                        Using da As New SqlClient.SqlDataAdapter(Str_SQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                            da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                            da.SelectCommand.Parameters.AddWithValue("@REGISTRO", Registro)
                            Dim dt As New DataTable
                            da.Fill(dt)
                            ' Rows(0) expects the query to return the record just processed.
                            Me.dtREGISTROS.ImportRow(dt.Rows(0))
                            ' Find returns the index of the reloaded record in the binding source,
                            ' and setting Position moves the grid cursor back onto it.
                            Me.bsRegistros.Position = Me.bsRegistros.Find("REGISTRO", Registro)
                        End Using
                    Next
                End Using

                MessageBox.Show("Proceso concluido.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            .Dispose()
        End With
    End Sub
    Private Sub NúmeroDeRemitoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NúmeroDeRemitoToolStripMenuItem.Click
        ' Without modify permission for this screen the handler exits silently, with no message.
        If Not oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub
        If Me.dg.CurrentRow Is Nothing Then Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarError("No ha seleccionado los registros.", "MOVIMIENTOS > TIQUES DE BASCULA > Establecer número de remito.", "", Nothing) : Exit Sub

        ' Only the current row is processed here, even if several rows are selected.
        Dim MI_Registro As Integer = CInt(Me.dg.CurrentRow.Cells("dgcRegistro").Value)

        With frmMovimientos_tiques_actualizar_numero_remito
            ' The dialog opens showing the record's stored remito number, so confirming it
            ' unchanged writes the same value back.
            .txtNumero_remito.Text = oTIQUES_BASCULA.SELECT_NUMERO_REMITO(MI_Registro)
            .ShowDialog()

            If Not .CANCELADO Then
                Dim dt As DataTable

                Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    cnn.Open()
                    Dim trn As SqlClient.SqlTransaction = cnn.BeginTransaction
                    oTIQUES_BASCULA.UPDATE_NUMERO_REMITO(trn, MI_Registro, .txtNumero_remito.Text)
                    trn.Commit()
                End Using

                ' Remove marks the bound row deleted, and AcceptChanges then drops it from the
                ' table, so the fresh copy imported below replaces the old row instead of sitting
                ' beside it.
                Me.bsRegistros.Remove(Me.dg.CurrentRow.DataBoundItem)
                Me.dtREGISTROS.AcceptChanges()

                ' Same single-record filter used by the other handlers: the current
                ' mDB.REGISTRO_CUIT plus this record number.
                Dim Str_SQL As String = oTIQUES_BASCULA.SQL & _
                                         " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                               "TIQUES_BASCULA.REGISTRO = @REGISTRO"

                dt = New DataTable

                Using da As New SqlClient.SqlDataAdapter(Str_SQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    da.SelectCommand.Parameters.AddWithValue("@REGISTRO", MI_Registro)
                    da.Fill(dt)
                    Me.dtREGISTROS.ImportRow(dt.Rows(0))
                    Me.bsRegistros.Position = Me.bsRegistros.Find("REGISTRO", MI_Registro)
                End Using

                MessageBox.Show("El registros han sido actualizado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            .Dispose()
        End With
    End Sub
    Private Sub EstablecerNúmeroDeOperadorINYMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstablecerNúmeroDeOperadorINYMToolStripMenuItem.Click
        ' Unlike the remito handler, no MODIFICAR permission check comes before this one.
        If Me.dg.CurrentRow Is Nothing Then Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarError("No ha seleccionado los registros.", "MOVIMIENTOS > TIQUES DE BASCULA > Establecer número de remito.", "", Nothing) : Exit Sub

        Dim MI_Registro As Integer = CInt(Me.dg.CurrentRow.Cells("dgcRegistro").Value)

        With frmMovimientos_tiques_actualizar_numero_operador
            ' Prefilled with the stored operator number, which the dialog lets the user edit.
            .txtNumero_opeador.Text = oTIQUES_BASCULA.SELECT_NUMERO_OPERADOR(MI_Registro)
            .ShowDialog()

            If Not .CANCELADO Then
                Dim dt As DataTable

                Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    cnn.Open()
                    Dim trn As SqlClient.SqlTransaction = cnn.BeginTransaction
                    ' The operator number is written exactly as typed in the dialog's text box.
                    oTIQUES_BASCULA.UPDATE_NUMERO_OPERADOR(trn, MI_Registro, .txtNumero_opeador.Text)
                    trn.Commit()
                End Using

                ' The same remove, AcceptChanges and import sequence as the remito handler keeps
                ' one row per record in dtREGISTROS.
                Me.bsRegistros.Remove(Me.dg.CurrentRow.DataBoundItem)
                Me.dtREGISTROS.AcceptChanges()

                Dim Str_SQL As String = oTIQUES_BASCULA.SQL & _
                                         " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND " & _
                                               "TIQUES_BASCULA.REGISTRO = @REGISTRO"

                dt = New DataTable

                Using da As New SqlClient.SqlDataAdapter(Str_SQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    da.SelectCommand.Parameters.AddWithValue("@REGISTRO", MI_Registro)
                    da.Fill(dt)
                    Me.dtREGISTROS.ImportRow(dt.Rows(0))
                    Me.bsRegistros.Position = Me.bsRegistros.Find("REGISTRO", MI_Registro)
                End Using

                MessageBox.Show("El registros han sido actualizado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

            .Dispose()
        End With
    End Sub
    Private Sub BorrarAsientoDeStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub InsertarAsientoDeStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub BorrarAsientoDeStockToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarAsientoDeStockToolStripMenuItem1.Click
        ' The whole handler runs only with modify permission; otherwise nothing happens.
        If oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then
            If Me.dg.CurrentRow Is Nothing Then Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > TIQUES DE BASCULA > Borrar asiento de stock.", "", Nothing) : Exit Sub

            Dim MI_Registro As Integer = CInt(Me.dg.CurrentRow.Cells("dgcRegistro").Value)

            ' Deletion requires an existing stock entry, which mirrors the insert handler's
            ' requirement that none exists yet.
            If Not oTIQUES_BASCULA.EXISTE_ASIENTO_STOCK(MI_Registro) Then Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarError("Asiento de stock inexistente.", "MOVIMIENTOS > TIQUES DE BASCULA > Borrar asiento de stock.", "", Nothing) : Exit Sub

            ' MessageBoxDefaultButton.Button2 makes the second button the default, so pressing
            ' Enter does not confirm the deletion.
            If Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarPregunta("Está seguro que desea borrar el registro de stock ?", "MOVIMIENTOS > TIQUES BASCULA > Borrar asiento de stock.", MessageBoxDefaultButton.Button2, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

            Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()
                Dim trn As SqlClient.SqlTransaction = cnn.BeginTransaction
                ' The delete runs in its own transaction and is committed before the grid row is
                ' reloaded.
                oTIQUES_BASCULA.DELETE_ASIENTO_STOCK(trn, MI_Registro)
                trn.Commit()
            End Using

            ' The row is reloaded afterwards so the grid reflects the stock entry's new state.
            Me.bsRegistros.Remove(Me.dg.CurrentRow.DataBoundItem)
            Me.dtREGISTROS.AcceptChanges()

            Dim Str_SQL As String = oTIQUES_BASCULA.SQL & " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA.REGISTRO = @REGISTRO"

            Using da As New SqlClient.SqlDataAdapter(Str_SQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                da.SelectCommand.Parameters.AddWithValue("@REGISTRO", MI_Registro)
                Dim dt = New DataTable
                da.Fill(dt)
                Me.dtREGISTROS.ImportRow(dt.Rows(0))
                Me.bsRegistros.Position = Me.bsRegistros.Find("REGISTRO", MI_Registro)
            End Using

            Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarInformacion("El registro ha sido grabado.", "MOVIMIENTOS > TIQUES DE BASCULA > Insertar asiento de stock.")
        End If
    End Sub
    ''' <summary>
    ''' Mirror of the delete handler: the same permission and selection checks, but it refuses when
    ''' a stock entry already exists.
    ''' </summary>
    Private Sub InsertarAsientoDeStockToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarAsientoDeStockToolStripMenuItem1.Click
        If oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then
            If Me.dg.CurrentRow Is Nothing Then Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > TIQUES DE BASCULA > Borrar asiento de stock.", "", Nothing) : Exit Sub

            Dim MI_Registro As Integer = CInt(Me.dg.CurrentRow.Cells("dgcRegistro").Value)

            ' Only one stock entry per record is allowed through this path, because an existing
            ' one blocks the insert.
            If oTIQUES_BASCULA.EXISTE_ASIENTO_STOCK(MI_Registro) Then Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarError("Asiento de stock existente.", "MOVIMIENTOS > TIQUES DE BASCULA > Borrar asiento de stock.", "", Nothing) : Exit Sub

            If Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarPregunta("Está seguro que desea registrar en stock ?", "MOVIMIENTOS > TIQUES BASCULA > Borrar asiento de stock.", MessageBoxDefaultButton.Button2, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Exit Sub

            Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                cnn.Open()
                Dim trn As SqlClient.SqlTransaction = cnn.BeginTransaction
                ' Insertion takes only the record number, so everything else it needs comes from
                ' oTIQUES_BASCULA, based on that record.
                oTIQUES_BASCULA.INSERT_ASIENTOS_STOCK(trn, MI_Registro)
                trn.Commit()
            End Using

            ' The refresh follows the same remove, AcceptChanges and import sequence, so the grid
            ' shows the record as stored after the insert.
            Me.bsRegistros.Remove(Me.dg.CurrentRow.DataBoundItem)
            Me.dtREGISTROS.AcceptChanges()

            Dim Str_SQL As String = oTIQUES_BASCULA.SQL & " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA.REGISTRO = @REGISTRO"

            Using da As New SqlClient.SqlDataAdapter(Str_SQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                da.SelectCommand.Parameters.AddWithValue("@REGISTRO", MI_Registro)
                Dim dt = New DataTable
                da.Fill(dt)
                Me.dtREGISTROS.ImportRow(dt.Rows(0))
                Me.bsRegistros.Position = Me.bsRegistros.Find("REGISTRO", MI_Registro)
            End Using

            Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarInformacion("El registro ha sido borrado.", "MOVIMIENTOS > TIQUES DE BASCULA > Insertar asiento de stock.")
        End If
    End Sub
    Private Sub NúmeroDeLoteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NúmeroDeLoteToolStripMenuItem.Click
        If oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then
            If Me.dg.CurrentRow Is Nothing Then Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > TIQUES DE BASCULA > Borrar asiento de stock.", "", Nothing) : Exit Sub

            Dim MI_Registro As Integer = CInt(Me.dg.CurrentRow.Cells("dgcRegistro").Value)

            ' The stored lote number is read before the dialog opens, so the user edits the
            ' current value.
            Dim Numero_lote As String = oTIQUES_BASCULA.SELECT_NUMERO_LOTE(MI_Registro)

            With frmMovimientos_tiques_bascula_compra_numero_lote
                .txtNumero_lote.Text = Numero_lote
                .ShowDialog()

                If Not .CANCELADO Then
                    Using cnn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                        cnn.Open()
                        Dim trn As SqlClient.SqlTransaction = cnn.BeginTransaction
                        ' Written in its own transaction and committed before the refreshed row is
                        ' queried.
                        oTIQUES_BASCULA.UPDATE_NUMERO_LOTE(trn, MI_Registro, .txtNumero_lote.Text)
                        trn.Commit()
                    End Using

                    ' The stale row is dropped and replaced by a freshly queried copy, then the
                    ' cursor returns to it through Find.
                    Me.bsRegistros.Remove(Me.dg.CurrentRow.DataBoundItem)
                    Me.dtREGISTROS.AcceptChanges()

                    Dim Str_SQL As String = oTIQUES_BASCULA.SQL & " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA.REGISTRO = @REGISTRO"

                    Using da As New SqlClient.SqlDataAdapter(Str_SQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                        da.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        da.SelectCommand.Parameters.AddWithValue("@REGISTRO", MI_Registro)
                        Dim dt = New DataTable
                        da.Fill(dt)
                        Me.dtREGISTROS.ImportRow(dt.Rows(0))
                        Me.bsRegistros.Position = Me.bsRegistros.Find("REGISTRO", MI_Registro)
                    End Using

                    Fenix_Mensajes_Pantalla_GT.oMessageBox.MostrarInformacion("El registro ha sido grabado.", "MOVIMIENTOS > TIQUES DE BASCULA > Insertar asiento de stock.")
                End If

                ' Disposed whether or not the dialog was cancelled, so the next use of the default
                ' instance starts with a new form.
                .Dispose()
            End With
        End If
    End Sub

#End Region
End Class
