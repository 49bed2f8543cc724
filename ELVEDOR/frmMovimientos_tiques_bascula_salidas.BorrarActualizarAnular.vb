Imports TelvoRo
Imports TelvoRo.Module2
Imports AlnoNor
Imports Fenix_Mensajes_Pantalla_GT
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class frmMovimientos_tiques_bascula_salidas
    Inherits System.Windows.Forms.Form


    Private Sub BorrarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton1.Click
        If Not oSeguridad.BORRAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub


        'Verifica que se ha seleccionado ún registro.
        If dg.CurrentRow Is Nothing Then
            oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > TIQUES DE BASCULA > Borrar.")
            Exit Sub
        Else
            If dg.SelectedRows.Count = 0 Then
                ' Selects the current row so that a lone focused cell counts as a one-ticket
                ' selection.
                dg.CurrentRow.Selected = True
            End If
        End If

        ' The count includes the row forced into the selection above, so it is never 0 here.
        If MessageBox.Show("Está seguro que desea borrar " & dg.SelectedRows.Count & " registros ?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        Dim REGISTRO As Integer

        For X As Integer = 0 To dg.SelectedRows.Count - 1
            ' Index 0 is read on every pass because the previous row was removed from the grid at
            ' the end of the loop body.
            REGISTRO = dg.SelectedRows(0).Cells("dgcRegistro").Value

            'Verifica si el tique está imputado a una liquidación de compra
            Dim IdLiquidacionCompra As Integer
            If oTIQUES_BASCULA.EXISTE_REGISTRO_LIQUIDACION_COMPRA(REGISTRO) Then
                IdLiquidacionCompra = oTIQUES_BASCULA.SELECT_REGISTRO_LIQUIDACION_COMPRA(REGISTRO)
            Else
                IdLiquidacionCompra = 0
            End If

            ' The purchase settlement check applies only here. Payment orders and voided state are
            ' not checked before deleting.
            If IdLiquidacionCompra <> 0 Then
                ' Reference format, for example scale 3 and ticket 125 give "0003 - 00000125". The
                ' skip lists in the update methods use "00" instead, giving "03-00000125".
                Dim ReferenciaTique As String = Format(oTIQUES_BASCULA.SELECT_NUMERO_BASCULA(REGISTRO), "0000") & " - " & Format(oTIQUES_BASCULA.SELECT_NUMERO_TIQUE(REGISTRO), "00000000")
                If dg.SelectedRows.Count = 1 Then
                    oMessageBox.MostrarError("El tique " & ReferenciaTique & " no se puede borrar porque está imputado en la liqudiación de compra Nº " & Format(oCOMPRAS_FACTURAS.SELECT_NUMERO1(IdLiquidacionCompra), "0000") & " - " & Format(oCOMPRAS_FACTURAS.SELECT_NUMERO2(IdLiquidacionCompra), "00000000") & " " & oCOMPRAS_FACTURAS.SELECT_LETRA(IdLiquidacionCompra) & ".", "MOVIMIENTOS > TIQUES DE BASCULA > Borrar.")
                    Exit Sub
                Else
                    ' Answering No stops the whole loop. Tickets deleted in earlier passes stay
                    ' deleted, because each one was committed in its own transaction.
                    If MessageBox.Show("El tique " & ReferenciaTique & " no se puede borrar porque está imputado en la liqudiación de compra Nº " & Format(oCOMPRAS_FACTURAS.SELECT_NUMERO1(IdLiquidacionCompra), "0000") & " - " & Format(oCOMPRAS_FACTURAS.SELECT_NUMERO2(IdLiquidacionCompra), "00000000") & " " & oCOMPRAS_FACTURAS.SELECT_LETRA(IdLiquidacionCompra) & "." & vbCrLf & vbCrLf & "Saltear el registro y continuar?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    End If
                    'Quita la selección del tique omitido
                    dg.SelectedRows(0).Selected = False
                    Continue For
                End If

            Else
                ' Each deletion opens its own connection and transaction and commits before the
                ' next ticket. A failure therefore leaves earlier deletions in place, unlike the
                ' price and cost updates, which share one transaction.
                Using cnTRAPASAR As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
                    cnTRAPASAR.Open()

                    Dim INIcnTRAPASAR As SqlTransaction


                    INIcnTRAPASAR = cnTRAPASAR.BeginTransaction

                    'Acá lo envia a la clase para que lo borre
                    oTIQUES_BASCULA.DELETE(INIcnTRAPASAR, REGISTRO)
                    INIcnTRAPASAR.Commit()

                End Using
            End If


            'Borra el registro del DataGridView
            bsRegistros.Remove(dg.SelectedRows(0).DataBoundItem)

            'Acepta los cambios en el DataTable.
            dtREGISTROS.AcceptChanges()
        Next

        'Acepta los cambios en el DataTable.
        dtREGISTROS.AcceptChanges()

        MessageBox.Show("El registro ha sido borrado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ActualizarPrecioMateriaPrimaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActualizarPrecioMateriaPrimaToolStripMenuItem.Click
        Dim PRECIO_MATERIA_PRIMA As Decimal
        Dim FECHA_PRECIO_MATERIA_PRIMA As Date
        Dim TIPO_PRECIO_MATERIA_PRIMA As TiposPrecioMateriaPrimaENUM


        If Not oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub

        'Verifica que se ha seleccionado ún registro.
        If dg.SelectedRows.Count = 0 AndAlso dg.CurrentRow Is Nothing Then
            oMessageBox.MostrarError("No ha seleccionado los registros.", "MOVIMIENTOS > TIQUES DE BASCULA > Modificar precio de materia prima.")
            Exit Sub
        Else
            ' When nothing is selected, the current row is selected so the confirmation count and
            ' the loop cover at least one ticket.
            If dg.SelectedRows.Count = 0 Then
                dg.CurrentRow.Selected = True
            End If
        End If

        'Muestra el formulario para que se ingrese el nuevo precio de materia prima a los tiques
        Dim CANCELADO As Boolean
        With frmMovimientos_tiques_precio_materia_prima
            .ShowDialog()
            If Not .CANCELADO Then
                ' Values are read before Dispose is called on the dialog below. Decimal.Parse and
                ' Date.Parse use the current culture and throw on text that does not parse.
                CANCELADO = False
                'Selecciona los datos ingresados en el formulario
                PRECIO_MATERIA_PRIMA = If(.txtPrecio_materia_prima.Text <> "", Decimal.Parse(.txtPrecio_materia_prima.Text), Decimal.MinValue)
                FECHA_PRECIO_MATERIA_PRIMA = If(.txtFecha_precio_materia_prima.Text <> "  /  /", Date.Parse(.txtFecha_precio_materia_prima.Text), Nothing)
                TIPO_PRECIO_MATERIA_PRIMA = .txtTipo_precio_materia_prima.SelectedValue
            Else : CANCELADO = True
            End If
            ' The dialog is disposed after every use. Its fields are not available once this line
            ' runs.
            .Dispose()
        End With


        'Pregunta al operador si se modificarán todos los registros
        If CANCELADO OrElse MessageBox.Show("Está seguro que desea modificar " & dg.SelectedRows.Count & " registros?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        ' OK_ counts updated tickets and ERROR_ counts skipped ones. STRBLD_ERROR collects one
        ' line per skip for the final detail.
        Dim OK_ As Integer = 0
        Dim ERROR_ As Integer = 0
        Dim STRBLD_ERROR As New StringBuilder
        Dim REGISTRO As Integer

        Using cnTRAPASAR As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

            cnTRAPASAR.Open()
            Dim INIcnTRAPASAR As SqlTransaction

            ' One transaction for every ticket in the selection. Nothing is committed until the
            ' loop ends.
            INIcnTRAPASAR = cnTRAPASAR.BeginTransaction

            ' The loop bound is evaluated once, but the body always reads SelectedRows(0). This
            ' works because every pass either deselects that row or removes it from the grid, so
            ' the next selected row moves to index 0. With 3 rows selected, the loop runs 3 times
            ' and touches 3 different rows.
            For X As Integer = 0 To dg.SelectedRows.Count - 1
                REGISTRO = dg.SelectedRows(0).Cells("dgcRegistro").Value


                '<TIQUES DE BÁSCULA DE SALIDAS> Verifica si el tique está imputado a una LIQUIDACIÓN DE COMPRA
                If oTIQUES_BASCULA.EXISTE_REGISTRO_LIQUIDACION_COMPRA(REGISTRO) Then
                    STRBLD_ERROR.Append("El tique " & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_BASCULA(REGISTRO), "00") & "-" & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_TIQUE(REGISTRO), "00000000") & _
                                        " está vinculado a una liquidación de compra." & vbCrLf)
                    ' Skipped tickets are deselected, not removed, so they stay in the grid with
                    ' their old values. Deselecting them is also what advances SelectedRows(0).
                    ERROR_ += 1
                    'Quita la selección del tique omitido
                    dg.SelectedRows(0).Selected = False
                    '<TIQUES DE BÁSCULA DE SALIDAS> Verifica si el tique está imputado a una ORDEN DE PAGO de cuadrillero
                ElseIf oTIQUES_BASCULA.EXISTE_REGISTRO_ORDEN_PAGO(REGISTRO) Then
                    '<TIQUES DE BÁSCULA DE SALIDAS> Verifica si el tique está imputado a una ORDEN DE PAGO de cuadrillero
                    STRBLD_ERROR.Append("El tique " & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_BASCULA(REGISTRO), "00") & "-" & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_TIQUE(REGISTRO), "00000000") & _
                                        " está vinculado a una órden de pago de cuadrillero." & vbCrLf)
                    ERROR_ += 1
                    dg.SelectedRows(0).Selected = False
                    '<TIQUES DE BÁSCULA DE SALIDAS> Verifica si el tique está anulado
                ElseIf oTIQUES_BASCULA.SELECT_ANULADO(REGISTRO) Then
                    '<TIQUES DE BÁSCULA DE SALIDAS> Verifica que el registro no haya sido anulado
                    STRBLD_ERROR.Append("El tique " & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_BASCULA(REGISTRO), "00") & " - " & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_TIQUE(REGISTRO), "00000000") & _
                                        " está anulado." & vbCrLf)
                    ERROR_ += 1
                    dg.SelectedRows(0).Selected = False
                Else
                    'Acá lo envía a la clase para que actualice el registro
                    Try
                        oTIQUES_BASCULA.UPDATE_PRECIO_MATERIA_PRIMA(INIcnTRAPASAR, REGISTRO, PRECIO_MATERIA_PRIMA, FECHA_PRECIO_MATERIA_PRIMA, TIPO_PRECIO_MATERIA_PRIMA)
                    Catch ex As System.Exception
                        oMessageBox.MostrarExepcion("Error al actualizar el precio de materia prima en tiques de báscula.", "MOVIMIENTOS > TIQUES DE BASCULA", ex)
                        ' Every ticket in this run shares one transaction. A rollback here undoes
                        ' the updates already applied to earlier tickets, not only the one that
                        ' failed.
                        INIcnTRAPASAR.Rollback()
                        ' The refetched rows share their key with the removed ones until both are
                        ' rolled back, so the key check waits until the end.
                        dtREGISTROS.BeginLoadData()
                        dtREGISTROS.RejectChanges()
                        dtREGISTROS.EndLoadData()
                        Exit Sub
                    End Try

                    'Borra el registro del DataGridView
                    bsRegistros.Remove(dg.SelectedRows(0).DataBoundItem)
                    'Carga las modificaciones del registro en el DataTable
                    Dim SQL_ As String = oTIQUES_BASCULA.SQL & " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA.REGISTRO = @REGISTRO"
                    Using DA As New SqlDataAdapter(SQL_, cnTRAPASAR)
                        ' A command on a connection with a pending transaction must have that
                        ' transaction assigned, or ADO.NET throws. Running inside it also makes
                        ' the refetch see the update made just above, before the commit.
                        DA.SelectCommand.Transaction = INIcnTRAPASAR
                        DA.AcceptChangesDuringFill = False
                        DA.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        DA.SelectCommand.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                        Dim DTR As New DataTable
                        DA.Fill(DTR)
                        ' Rows(0) assumes the refetch returns exactly the updated ticket. An empty
                        ' result throws here, while the transaction is still open.
                        dtREGISTROS.ImportRow(DTR.Rows(0))
                    End Using
                    'Incrementa contabilizador de registros modificados
                    OK_ += 1
                End If

            Next X
            ' The commit happens only if no update threw. Skipped tickets do not affect it.
            INIcnTRAPASAR.Commit()

            'Acepta los cambios en el DataTable.
            dtREGISTROS.AcceptChanges()

            'Muestra los contadores de registros actualizados y omitidos
            If OK_ Then Windows.Forms.MessageBox.Show("Se han actualizado " & OK_ & " registros.", "ATENCION", MessageBoxButtons.OK)
            ' Integer counters are used as conditions, so any nonzero count shows the message. The
            ' detail list is built only from tickets skipped in this run.
            If ERROR_ Then If MessageBox.Show("Se han omitido " & ERROR_ & " registros." & vbCrLf & vbCrLf & _
                   "Desea ver un detalle de los registros omitidos?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then _
                   oMessageBox.MostrarError(STRBLD_ERROR.ToString, "MOVIMIENTOS > TIQUES DE BASCULA > Modificar precio de materia prima.")
        End Using

        'Totaliza los importes
        TOTALIZA()


    End Sub

    Private Sub ActualizarCostoCuadrilleroToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActualizarCostoCuadrilleroToolStripMenuItem.Click
        Dim COSTO_CUADRILLERO As Decimal
        Dim FECHA_COSTO_CUADRILLERO As Date
        Dim FECHA_VENCE_COSTO_CUADRILLERO As Date
        Dim TIPO_COSTO_CUADRILLERO As TiposCostoCuadrilleroENUM

        If Not oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub


        'Verifica que se ha seleccionado ún registro.
        If dg.SelectedRows.Count = 0 AndAlso dg.CurrentRow Is Nothing Then
            oMessageBox.MostrarError("No ha seleccionado los registros.", "MOVIMIENTOS > TIQUES DE BASCULA > Modificar costo de cuadrillero.")
            Exit Sub
        Else
            If dg.SelectedRows.Count = 0 Then
                dg.CurrentRow.Selected = True
            End If
        End If

        'Muestra el formulario para que se ingrese el nuevo costo de cuadrillero a los tiques
        Dim CANCELADO As Boolean
        With frmMovimientos_tiques_costo_cuadrillero
            .ShowDialog()
            If Not .CANCELADO Then
                CANCELADO = False
                ' Only type 1 reads cost and dates from the dialog. Parse failures throw before
                ' any database work starts.
                If CByte(.txtTipo_costo_cuadrillero.SelectedValue) = 1 Then
                    'Selecciona los datos ingresados en el formulario
                    COSTO_CUADRILLERO = Decimal.Parse(.txtCosto_cuadrillero.Text)
                    FECHA_COSTO_CUADRILLERO = Date.Parse(.txtFecha_costo_cuadrillero.Text)
                    FECHA_VENCE_COSTO_CUADRILLERO = Date.Parse(.txtFecha_vence_costo_cuadrillero.Text)
                    TIPO_COSTO_CUADRILLERO = .txtTipo_costo_cuadrillero.SelectedValue
                Else
                    ' For any type other than 1, the dialog fields are ignored. The cost goes out
                    ' as Decimal.MinValue and both dates as Nothing, which is Date.MinValue
                    ' (01/01/0001) for a Date.
                    COSTO_CUADRILLERO = Decimal.MinValue
                    FECHA_COSTO_CUADRILLERO = Nothing
                    FECHA_VENCE_COSTO_CUADRILLERO = Nothing
                    TIPO_COSTO_CUADRILLERO = .txtTipo_costo_cuadrillero.SelectedValue
                End If
            Else : CANCELADO = True
            End If
            .Dispose()
        End With


        'Pregunta al operador si se modificarán todos los registros
        If CANCELADO OrElse MessageBox.Show("Está seguro que desea modificar " & dg.SelectedRows.Count & " registros?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub


        Dim OK_ As Integer = 0
        Dim ERROR_ As Integer = 0
        Dim STRBLD_ERROR As New StringBuilder
        Dim REGISTRO As Integer

        Using cnTRAPASAR As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

            cnTRAPASAR.Open()
            Dim INIcnTRAPASAR As SqlTransaction

            INIcnTRAPASAR = cnTRAPASAR.BeginTransaction

            For X As Integer = 0 To dg.SelectedRows.Count - 1
                REGISTRO = dg.SelectedRows(0).Cells("dgcRegistro").Value


                '<TIQUES DE BÁSCULA DE SALIDAS> Verifica si el tique está imputado a una LIQUIDACIÓN DE COMPRA
                If oTIQUES_BASCULA.EXISTE_REGISTRO_LIQUIDACION_COMPRA(REGISTRO) Then
                    STRBLD_ERROR.Append("El tique " & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_BASCULA(REGISTRO), "00") & "-" & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_TIQUE(REGISTRO), "00000000") & _
                                        " está vinculado a una liquidación de compra." & vbCrLf)
                    ERROR_ += 1
                    'Quita la selección del tique omitido
                    dg.SelectedRows(0).Selected = False
                    '<TIQUES DE BÁSCULA DE SALIDAS> Verifica si el tique está imputado a una ORDEN DE PAGO de cuadrillero
                ElseIf oTIQUES_BASCULA.EXISTE_REGISTRO_ORDEN_PAGO(REGISTRO) Then
                    '<TIQUES DE BÁSCULA DE SALIDAS> Verifica si el tique está imputado a una ORDEN DE PAGO de cuadrillero
                    STRBLD_ERROR.Append("El tique " & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_BASCULA(REGISTRO), "00") & "-" & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_TIQUE(REGISTRO), "00000000") & _
                                        " está vinculado a una órden de pago de cuadrillero." & vbCrLf)
                    ERROR_ += 1
                    dg.SelectedRows(0).Selected = False
                    '<TIQUES DE BÁSCULA DE SALIDAS> Verifica si el tique está anulado
                ElseIf oTIQUES_BASCULA.SELECT_ANULADO(REGISTRO) Then
                    '<TIQUES DE BÁSCULA DE SALIDAS> Verifica que el registro no haya sido anulado
                    STRBLD_ERROR.Append("El tique " & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_BASCULA(REGISTRO), "00") & " - " & _
                                        Format(oTIQUES_BASCULA.SELECT_NUMERO_TIQUE(REGISTRO), "00000000") & _
                                        " está anulado." & vbCrLf)
                    ERROR_ += 1
                    dg.SelectedRows(0).Selected = False
                Else
                    'Acá lo envía a la clase para que actualice el registro
                    Try
                        ' All the arguments come from the dialog once and are the same for every
                        ' ticket in the selection.
                        oTIQUES_BASCULA.UPDATE_COSTO_CUADRILLERO(INIcnTRAPASAR, REGISTRO, COSTO_CUADRILLERO, FECHA_COSTO_CUADRILLERO, FECHA_VENCE_COSTO_CUADRILLERO, TIPO_COSTO_CUADRILLERO)
                    Catch ex As System.Exception
                        oMessageBox.MostrarExepcion("Error al actualizar el costo de cuadrillero en tiques de báscula.", "MOVIMIENTOS > TIQUES DE BASCULA" & vbCrLf & "COMANDO: Actualizar costo de cuadrillero.", ex)
                        ' Rolls back every cost update made earlier in this run, not only the
                        ' failing ticket.
                        INIcnTRAPASAR.Rollback()
                        ' The refetched rows share their key with the removed ones until both are
                        ' rolled back, so the key check waits until the end.
                        dtREGISTROS.BeginLoadData()
                        dtREGISTROS.RejectChanges()
                        dtREGISTROS.EndLoadData()
                        Exit Sub
                    End Try

                    'Borra el registro del DataGridView
                    bsRegistros.Remove(dg.SelectedRows(0).DataBoundItem)
                    'Carga las modificaciones del registro en el DataTable
                    Dim SQL_ As String = oTIQUES_BASCULA.SQL & _
                            " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT" & _
                            " AND TIQUES_BASCULA.REGISTRO = @REGISTRO"

                    Using DA As New SqlDataAdapter(SQL_, cnTRAPASAR)
                        ' Same rule as in the price update: the refetch must be enlisted in the
                        ' open transaction to run on this connection and to see the new cost.
                        DA.SelectCommand.Transaction = INIcnTRAPASAR
                        DA.AcceptChangesDuringFill = False
                        DA.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                        DA.SelectCommand.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                        Dim DTR As New DataTable
                        DA.Fill(DTR)
                        dtREGISTROS.ImportRow(DTR.Rows(0))
                    End Using
                    'Incrementa contabilizador de registros modificados
                    OK_ += 1
                End If

            Next X
            ' Commits all cost updates together after the last selected ticket.
            INIcnTRAPASAR.Commit()

            'Acepta los cambios en el DataTable.
            dtREGISTROS.AcceptChanges()

            'Muestra los contadores de registros actualizados y omitidos
            If OK_ Then Windows.Forms.MessageBox.Show("Se han actualizado " & OK_ & " registros.", "ATENCION", MessageBoxButtons.OK)
            If ERROR_ Then If MessageBox.Show("Se han omitido " & ERROR_ & " registros." & vbCrLf & vbCrLf & _
                   "Desea ver un detalle de los registros omitidos?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Stop, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then _
                   oMessageBox.MostrarError(STRBLD_ERROR.ToString, "MOVIMIENTOS > TIQUES DE BASCULA > Modificar costo de cuadrillero.")
        End Using

        'Totaliza los importes
        TOTALIZA()
    End Sub

    Private Sub AnularToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnularToolStripMenuItem1.Click
        Dim OBSERVACIONES As String = ""

        If Not oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub

        'Verifica que se ha seleccionado ún registro.
        If dg.CurrentRow Is Nothing Then
            oMessageBox.MostrarError("Seleccione un registro", "MOVIMIENTOS > TIQUES DE BASCULA > Anular tique de báscula.")
            Exit Sub
        End If
        ' Voiding works on the current row only, even when several rows are selected.
        Dim REGISTRO As Integer = dg.CurrentRow.Cells("dgcRegistro").Value

        'Verifica si el tique ya había sido anulado
        If oTIQUES_BASCULA.SELECT_ANULADO(REGISTRO) Then
            oMessageBox.MostrarError("El tique de báscula ya había sido anulado.", "MOVIMIENTOS > TIQUES DE BASCULA > Anular tique de báscula.")
            Exit Sub
        End If

        'Motivo por el cual se anula el registro
        Dim CANCELADO As Boolean
        With frmMovimientos_tiques_bascula_anular
            .ShowDialog()
            If Not .CANCELADO Then
                OBSERVACIONES = .txtObservaciones.Text
                CANCELADO = False
            Else : CANCELADO = True
            End If
            .Dispose()
        End With


        If CANCELADO OrElse MessageBox.Show("Está seguro que desea anular el registro?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub

        Using cnTRAPASAR As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

            cnTRAPASAR.Open()
            Dim INIcnTRAPASAR As SqlTransaction

            INIcnTRAPASAR = cnTRAPASAR.BeginTransaction


            'TIQUES DE BÁSCULA - TIQUE A ANULAR
            oTIQUES_BASCULA.UPDATE_ANULAR(INIcnTRAPASAR, REGISTRO, OBSERVACIONES)
            INIcnTRAPASAR.Commit()
        End Using

        'Borra el registro del DataGridView
        bsRegistros.Remove(dg.CurrentRow.DataBoundItem)


        'Acepta los cambios en el DataTable.
        dtREGISTROS.AcceptChanges()


        'Recupera el registro del DataTable
        Dim SQL_ As String = oTIQUES_BASCULA.SQL & _
                " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT" & _
                " AND TIQUES_BASCULA.REGISTRO = @REGISTRO"

        ' This adapter opens its own connection after the commit above, so it reads the committed
        ' voided state.
        Using DA As New SqlDataAdapter(SQL_, mDB.CADENA_CONEXION_SQLSERVER)
            DA.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            DA.SelectCommand.Parameters.AddWithValue("@REGISTRO", REGISTRO)
            Dim DTR As New DataTable
            DA.Fill(DTR)
            dtREGISTROS.ImportRow(DTR.Rows(0))
            ' Find returns the binding source index of the reimported row. Setting Position moves
            ' the cursor back to the ticket the user just changed.
            bsRegistros.Position = bsRegistros.Find("REGISTRO", REGISTRO)
        End Using

        MessageBox.Show("El registro ha sido anulado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


    Private Sub RevertirAnularToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RevertirAnularToolStripMenuItem2.Click
        Dim OBSERVACIONES As String = ""

        If Not oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub

        If dg.CurrentRow Is Nothing Then
            MessageBox.Show("Seleccione un registro.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        Dim REGISTRO As Integer = dg.CurrentRow.Cells("dgcRegistro").Value

        ' Only voided tickets can be restored. Other tickets are rejected before the dialog opens.
        If Not oTIQUES_BASCULA.SELECT_ANULADO(REGISTRO) Then
            MessageBox.Show("El tique no había sido anulado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        'Motivo por el cual se revierte la anulación del registro
        Dim CANCELADO As Boolean
        ' The void dialog is reused to collect the reason for restoring.
        With frmMovimientos_tiques_bascula_anular
            .ShowDialog()
            If Not .CANCELADO Then
                OBSERVACIONES = .txtObservaciones.Text
                CANCELADO = False
            Else : CANCELADO = True
            End If
            .Dispose()
        End With

        If CANCELADO OrElse MessageBox.Show("Está seguro que desea revertir la anulación del registro?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub


        Using cnTRAPASAR As New SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
            cnTRAPASAR.Open()
            Dim INIcnTRAPASAR As SqlTransaction

            INIcnTRAPASAR = cnTRAPASAR.BeginTransaction

            'TIQUES DE BÁSCULA - TIQUE A REVERTIR ANULACIÓN
            oTIQUES_BASCULA.UPDATE_REVERTIR_ANULAR(INIcnTRAPASAR, REGISTRO, OBSERVACIONES)
            INIcnTRAPASAR.Commit()
        End Using


        'Borra el registro del DataGridView
        bsRegistros.Remove(dg.CurrentRow.DataBoundItem)


        'Acepta los cambios en el DataTable.
        dtREGISTROS.AcceptChanges()


        'Recupera el registro del DataTable
        Dim SQL_ As String = oTIQUES_BASCULA.SQL & _
            " WHERE TIQUES_BASCULA.REGISTRO_CUIT = @REGISTRO_CUIT" & _
            " AND TIQUES_BASCULA.REGISTRO = @REGISTRO"

        ' Reads the restored ticket on a new connection after the commit, so the reimported row
        ' shows its committed state.
        Using DA As New SqlClient.SqlDataAdapter(SQL_, mDB.CADENA_CONEXION_SQLSERVER)
            DA.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
            DA.SelectCommand.Parameters.AddWithValue("@REGISTRO", REGISTRO)
            Dim DTR As New DataTable
            DA.Fill(DTR)
            dtREGISTROS.ImportRow(DTR.Rows(0))
            bsRegistros.Position = bsRegistros.Find("REGISTRO", REGISTRO)
        End Using

        MessageBox.Show("La anulación ha sido revertida.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click

        If Not oSeguridad.IMPRIMIR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub

        If IsNothing(dg.CurrentRow) Then
            MessageBox.Show("Seleccione el registro que desea imprimir.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End If
        Dim REGISTRO As Integer = dg.CurrentRow.Cells("dgcRegistro").Value
        ' Voided tickets are never printed.
        If oTIQUES_BASCULA.SELECT_ANULADO(REGISTRO) Then
            Call oMessageBox.MostrarError("No puede realizar la operación porque está anulado.", "BASCULA > IMPRIMIR")
            Exit Sub
        End If

        oImprimirTique.Imprimir(REGISTRO)

    End Sub

    ''' <summary>
    ''' Rebuilds the status bar totals from every row of dtREGISTROS. Rows still in Deleted state
    ''' would throw on Item access, so callers run AcceptChanges first. CDec throws on DBNull, so
    ''' PESO_NETO2 must hold a value; a NULL IMPORTE_TOTAL or IMPORTE_TOTAL_CUADRILLERO counts as nothing.
    ''' </summary>
    Private Sub TOTALIZA()
        Dim TOTAL_PESO As Decimal = 0
        Dim TOTAL_IMPORTE_TOTAL As Decimal = 0
        Dim TOTAL_IMPORTE_TOTAL_CUADRILLERO As Decimal = 0

        For Each ROWX As DataRow In dtREGISTROS.Rows
            ' Reading PESO_NETO2 adds the second net weight column, which is the one shown as
            ' total weight.
            TOTAL_PESO += CDec(ROWX.Item("PESO_NETO2"))
            If ROWX.Item("IMPORTE_TOTAL") IsNot DBNull.Value Then TOTAL_IMPORTE_TOTAL += CDec(ROWX.Item("IMPORTE_TOTAL"))
            If ROWX.Item("IMPORTE_TOTAL_CUADRILLERO") IsNot DBNull.Value Then TOTAL_IMPORTE_TOTAL_CUADRILLERO += CDec(ROWX.Item("IMPORTE_TOTAL_CUADRILLERO"))
        Next ROWX

        ' The count covers every row left in dtREGISTROS, including voided tickets that were
        ' reimported.
        RegistrosToolStripStatusLabel.Text = "REGISTROS: " & dtREGISTROS.Rows.Count.ToString
        ' The format groups thousands and keeps two decimals, for example 1234567.5 shows as
        ' "1,234,567.50" with the current culture's separators, and 0 shows as "0.00".
        TotalPesoNeto2ToolStripStatusLabel2.Text = "TOTAL PESO: " & Format(TOTAL_PESO, "###,###,##0.00")
        ImporteTotalProductorToolStripStatusLabel3.Text = "TOTAL PRODUCTOR: " & Format(TOTAL_IMPORTE_TOTAL, "###,###,##0.00")
        ImporteTotalCuadrilleroToolStripStatusLabel2.Text = "TOTAL CUADRILLERO: " & Format(TOTAL_IMPORTE_TOTAL_CUADRILLERO, "###,###,##0.00")
    End Sub


End Class
