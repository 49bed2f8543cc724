Imports TelvoRo
Imports AlnoNor
Imports Fenix_Mensajes_Pantalla_GT

Partial Public Class frmMovimientos_tiques_bascula_salidas
    Inherits System.Windows.Forms.Form

#Region "MODIFICAR"

    ''' <summary>
    ''' Edits the tique selected in the grid. It checks permission, the selection, whether the tique
    ''' is annulled and whether it is in a purchase liquidation, and only then opens the edit
    ''' dialog. If the dialog is not cancelled, it turns the dialog's fields into typed values,
    ''' updates the row in one transaction, and swaps the grid row for a fresh copy read back from
    ''' the database.
    ''' </summary>
    Private Sub ModificarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificarToolStripButton1.Click
        ' When the user lacks the modify right for this screen, the handler ends here and touches
        ' neither the grid nor the database.
        If Not oSeguridad.MODIFICAR(USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub

        ' CurrentRow is Nothing when the grid is empty or nothing is selected, so reading the cell
        ' below would fail without this guard.
        If dg.CurrentRow Is Nothing Then
            MessageBox.Show("Seleccione un registro.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        ' The cell value is converted implicitly to Integer. This key is used for every lookup,
        ' the UPDATE and the reload of the grid row.
        Dim REGISTRO As Integer = dg.CurrentRow.Cells("dgcRegistro").Value

        ' Annulled tiques are read-only, so the handler stops before the dialog is shown.
        If oTIQUES_BASCULA.SELECT_ANULADO(REGISTRO) Then
            oMessageBox.MostrarError("No puede modificar un tique anulado.", "MOVIMIENTOS > TIQUES DE BASCULA" & vbCrLf & _
                                                                        "COMANDO: Modificar", "", Nothing)
            Exit Sub
        End If

        Dim REGISTRO_LIQUIDACION_COMPRA As Integer


        ' The liquidation key is looked up only when one exists. Otherwise it stays 0, because
        ' Nothing assigned to an Integer is 0.
        If oTIQUES_BASCULA.EXISTE_REGISTRO_LIQUIDACION_COMPRA(REGISTRO) Then
            REGISTRO_LIQUIDACION_COMPRA = oTIQUES_BASCULA.SELECT_REGISTRO_LIQUIDACION_COMPRA(REGISTRO)
        Else
            REGISTRO_LIQUIDACION_COMPRA = Nothing
        End If


        ' The Integer is used as a Boolean: any nonzero key counts as True and blocks the edit,
        ' and 0 means the tique is free. For example, key 57 shows the liquidation's number
        ' formatted as 0000-00000000 plus its letter, then exits.
        If REGISTRO_LIQUIDACION_COMPRA Then
            oMessageBox.MostrarError("El tique está imputado en la liqudiación de compra Nº " & _
                                  Format(oCOMPRAS_FACTURAS.SELECT_NUMERO1(REGISTRO_LIQUIDACION_COMPRA), "0000") & " - " & _
                                  Format(oCOMPRAS_FACTURAS.SELECT_NUMERO2(REGISTRO_LIQUIDACION_COMPRA), "00000000") & " " & _
                                  oCOMPRAS_FACTURAS.SELECT_LETRA(REGISTRO_LIQUIDACION_COMPRA), _
                                  "MOVIMIENTOS > TIQUES DE BASCULA > Modificar", "", Nothing)

            Exit Sub
        End If


        ' This is the dialog's default form instance. PARAMETRO_REGISTRO must be set before
        ' ShowDialog so the dialog can load this tique. CANCELADO is read only after the modal
        ' dialog closes.
        With frmMovimientos_tiques_bascula_grabar
            .PARAMETRO_REGISTRO = REGISTRO

            .ShowDialog()

            ' The controls of the closed dialog still hold what the user entered, so every value
            ' below is read from them before Dispose is called.
            If Not .CANCELADO Then
                Dim FECHA As Date
                Dim NUMERO_BASCULA As Short
                Dim NUMERO_TIQUE As Integer
                Dim TIPO_PRODUCTOR_MATERIA_PRIMA As TiposProductorMateriaPrimaENUM
                Dim REGISTRO_PRODUCTOR_MATERIA_PRIMA As Integer
                Dim NOMBRE As String
                Dim CODIGO As String
                Dim TIPO_OPERADOR As Byte
                Dim NUMERO_OPERADOR As String
                Dim PESO_ENTRADA As Decimal
                Dim FECHA_ENTRADA As Date
                Dim PESO_SALIDA As Decimal
                Dim PORCENTAJE_DESPERDICIO As Decimal
                Dim FECHA_SALIDA As Date
                Dim PESO_NETO_CALCULADO As Decimal
                Dim PESO_NETO_INGRESADO As Decimal
                Dim TIPO_PRECIO_MATERIA_PRIMA As TiposPrecioMateriaPrimaENUM
                Dim PRECIO_MATERIA_PRIMA As Decimal
                Dim FECHA_PRECIO_MATERIA_PRIMA As Date
                Dim IMPORTE_TOTAL As Decimal
                Dim CONDUCTOR As String
                Dim DOMINIO As String
                Dim DOMINIO_ACOPLADO As String
                Dim NUMERO_REMITO As String
                Dim TIPO_COSECHADOR As TiposCosechadorENUM
                Dim NUMERO_CUADRILLERO As Integer
                Dim NOMBRE_CUADRILLERO As String = ""
                Dim COSTO_CUADRILLERO As Decimal
                Dim FECHA_COSTO_CUADRILLERO As Date
                Dim FECHA_VENCE_COSTO_CUADRILLERO As Date
                Dim TIPO_COSTO_CUADRILLERO As TiposCostoCuadrilleroENUM
                Dim IMPORTE_TOTAL_CUADRILLERO As Decimal
                Dim IMPORTE_PAGADO_CUADRILLERO As Decimal
                Dim IMPORTE_LIQUIDACION_COMPRA As Decimal
                Dim PESO_FACTURADO As Decimal
                Dim OBSERVACIONES As String
                Dim REGISTRO_TIQUE_BRUTO As Integer
                Dim NUMERO_ALMACEN As Short
                Dim NUMERO_LOTE As String
                Dim CONTROL_FACTURACION As mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM

                ' These Parse calls use the current culture and throw on text that is not a valid
                ' date or number. Nothing in this handler catches that.
                FECHA = Date.Parse(.txtFecha.Text)
                NUMERO_BASCULA = Short.Parse(.txtNumero_bascula.Text)
                NUMERO_TIQUE = Integer.Parse(.txtNumero_tique.Text)
                CODIGO = .txtCodigo.Text
                TIPO_PRODUCTOR_MATERIA_PRIMA = .txtTipo_productor.SelectedValue

                ' Only the MATERIA_PRIMA_PEDIDO producer type gets SOLO_FACTURAR. Every other type
                ' is saved as SIN_CONTROLAR.
                If TIPO_PRODUCTOR_MATERIA_PRIMA = TiposProductorMateriaPrimaENUM.MATERIA_PRIMA_PEDIDO Then
                    CONTROL_FACTURACION = mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM.SOLO_FACTURAR
                Else
                    CONTROL_FACTURACION = mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM.SIN_CONTROLAR
                End If


                ' An empty producer box is stored as Integer.MinValue, which stands for "no
                ' producer" because 0 could be a real key.
                If .txtNumero_proveedor.Text <> "" Then
                    REGISTRO_PRODUCTOR_MATERIA_PRIMA = Integer.Parse(.txtNumero_proveedor.Text)
                Else
                    REGISTRO_PRODUCTOR_MATERIA_PRIMA = Integer.MinValue
                End If


                NOMBRE = .txtNombre.Text

                ' When the combo has no operator type chosen, SelectedValue is DBNull. The Byte
                ' then takes Nothing, which is 0.
                If .txtTipo_operador.SelectedValue IsNot DBNull.Value Then
                    TIPO_OPERADOR = .txtTipo_operador.SelectedValue
                Else
                    TIPO_OPERADOR = Nothing
                End If

                NUMERO_OPERADOR = .txtNumero_operador.Text
                PESO_ENTRADA = Decimal.Parse(.txtPeso_entrada.Text)
                FECHA_ENTRADA = Date.Parse(.txtFecha_entrada.Text)
                PESO_SALIDA = Decimal.Parse(.txtPeso_salida.Text)
                PORCENTAJE_DESPERDICIO = Decimal.Parse(.txtPorcentaje_desperdicio.Text)
                FECHA_SALIDA = Date.Parse(.txtFecha_salida.Text)
                ' The net weight is entry minus exit, reduced by the waste percentage. For
                ' example, entry 30000, exit 12000 and 5% waste give 18000 × (1 − 0.05) = 17100.
                ' The boxes are parsed again here, so the result matches the values read just
                ' above.
                PESO_NETO_CALCULADO = (Decimal.Parse(.txtPeso_entrada.Text) - Decimal.Parse(.txtPeso_salida.Text)) * _
                                        (1 - (Decimal.Parse(.txtPorcentaje_desperdicio.Text) / 100))
                ' The net weight typed by the user is kept separately from the calculated one, and
                ' both are passed to UPDATE.
                PESO_NETO_INGRESADO = Decimal.Parse(.txtPeso_neto2.Text)
                TIPO_PRECIO_MATERIA_PRIMA = .txtTipo_precio_materia_prima.SelectedValue


                ' The price type decides whether the price boxes count. Only the fixed and
                ' percentage types read them. The other two types blank price, price date and
                ' total whatever the boxes contain.
                Select Case TIPO_PRECIO_MATERIA_PRIMA
                    Case TiposPrecioMateriaPrimaENUM.PRECIO_FIJO, TiposPrecioMateriaPrimaENUM.PRECIO_PORCENTAJE
                        If .txtPrecio_materia_prima.Text <> "" Then
                            PRECIO_MATERIA_PRIMA = Decimal.Parse(.txtPrecio_materia_prima.Text)
                        Else
                            PRECIO_MATERIA_PRIMA = Decimal.MinValue
                        End If

                        ' An empty date mask shows the literal text "  /  /". That text is treated
                        ' as no date and gives Date's default value instead of a failed Parse.
                        If .txtFecha_precio_materia_prima.Text <> "  /  /" Then
                            FECHA_PRECIO_MATERIA_PRIMA = Date.Parse(.txtFecha_precio_materia_prima.Text)
                        Else
                            FECHA_PRECIO_MATERIA_PRIMA = Nothing
                        End If

                        If .txtImporte_total.Text <> "" Then
                            IMPORTE_TOTAL = Decimal.Parse(.txtImporte_total.Text)
                        Else
                            ' Here an empty total becomes 0, not Decimal.MinValue.
                            IMPORTE_TOTAL = Nothing
                        End If
                    Case TiposPrecioMateriaPrimaENUM.PRECIO_A_FIJAR, TiposPrecioMateriaPrimaENUM.SIN_PRECIO
                        PRECIO_MATERIA_PRIMA = Decimal.MinValue
                        FECHA_PRECIO_MATERIA_PRIMA = Nothing
                        IMPORTE_TOTAL = Nothing
                End Select

                CONDUCTOR = .txtConductor.Text
                DOMINIO = .txtDominio.Text
                DOMINIO_ACOPLADO = .txtDominio_acoplado.Text
                NUMERO_REMITO = .txtNumero_remito.Text

                ' The harvester type is taken from the combo as is. The crew-boss fields below are
                ' filled independently of it.
                TIPO_COSECHADOR = .txtTipo_cosechador.SelectedValue

                ' Crew-boss number and name go together. With no number, the key is
                ' Integer.MinValue and the name is blank, so no name is stored without its number.
                If .txtNumero_cuadrillero.Text <> "" Then
                    NUMERO_CUADRILLERO = Integer.Parse(.txtNumero_cuadrillero.Text)
                    NOMBRE_CUADRILLERO = .txtNombre_cuadrillero.Text
                Else
                    NUMERO_CUADRILLERO = Integer.MinValue
                    NOMBRE_CUADRILLERO = ""
                End If

                If .txtCosto_cuadrillero.Text <> "" Then
                    COSTO_CUADRILLERO = Decimal.Parse(.txtCosto_cuadrillero.Text)
                Else
                    COSTO_CUADRILLERO = Decimal.MinValue
                End If

                If .txtFecha_costo_cuadrillero.Text <> "  /  /" Then
                    FECHA_COSTO_CUADRILLERO = Date.Parse(.txtFecha_costo_cuadrillero.Text)
                Else
                    FECHA_COSTO_CUADRILLERO = Nothing
                End If

                If .txtFecha_vence_costo_cuadrillero.Text <> "  /  /" Then
                    FECHA_VENCE_COSTO_CUADRILLERO = Date.Parse(.txtFecha_vence_costo_cuadrillero.Text)
                Else
                    FECHA_VENCE_COSTO_CUADRILLERO = Nothing
                End If

                ' The cost type is read from its combo even when no cost or cost dates were
                ' entered.
                TIPO_COSTO_CUADRILLERO = .txtTipo_costo_cuadrillero.SelectedValue

                If .txtImporte_total_cuadrillero.Text <> "" Then
                    IMPORTE_TOTAL_CUADRILLERO = Decimal.Parse(.txtImporte_total_cuadrillero.Text)
                Else
                    ' An empty crew-boss total is saved as 0 on modify.
                    IMPORTE_TOTAL_CUADRILLERO = 0
                End If


                ' The dialog does not edit these three amounts. They are re-read from the stored
                ' tique so the UPDATE writes back the current liquidation amount, invoiced weight
                ' and paid amount unchanged.
                IMPORTE_LIQUIDACION_COMPRA = oTIQUES_BASCULA.SELECT_IMPORTE_LIQUIDACION_COMPRA(REGISTRO)
                PESO_FACTURADO = oTIQUES_BASCULA.SELECT_PESO_FACTURADO(REGISTRO)
                IMPORTE_PAGADO_CUADRILLERO = oTIQUES_BASCULA.SELECT_IMPORTE_PAGADO_CUADRILLERO(REGISTRO)


                OBSERVACIONES = .txtObservaciones.Text

                ' A blank link to the gross tique becomes Integer.MinValue, meaning no linked
                ' tique.
                If .txtRegistro_tique_bruto.Text <> "" Then
                    REGISTRO_TIQUE_BRUTO = Integer.Parse(.txtRegistro_tique_bruto.Text)
                Else
                    REGISTRO_TIQUE_BRUTO = Integer.MinValue
                End If

                ' The warehouse comes from a property of the dialog, not from a text box, while
                ' the lot is taken from its text box.
                NUMERO_ALMACEN = .NUMERO_ALMACEN
                NUMERO_LOTE = .txtNumero_lote.Text

                ' The license is checked against the tique's date after all values are read and
                ' before any connection is opened. An expired license ends the handler without
                ' saving.
                If LICENCIA_VENCIDA(FECHA) Then Exit Sub

                Using mConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    mConnection.Open()
                    Dim mTransaction As SqlClient.SqlTransaction

                    ' The UPDATE runs inside this transaction, and its changes become visible to
                    ' other connections only after Commit.
                    mTransaction = mConnection.BeginTransaction

                    oTIQUES_BASCULA.UPDATE(mTransaction, REGISTRO, FECHA, NUMERO_BASCULA, NUMERO_TIQUE, TIPO_PRODUCTOR_MATERIA_PRIMA, _
                            REGISTRO_PRODUCTOR_MATERIA_PRIMA, NOMBRE, TIPO_OPERADOR, NUMERO_OPERADOR, CODIGO, _
                            PESO_ENTRADA, PESO_SALIDA, PORCENTAJE_DESPERDICIO, _
                            PESO_NETO_CALCULADO, PESO_NETO_INGRESADO, FECHA_ENTRADA, FECHA_SALIDA, _
                            PRECIO_MATERIA_PRIMA, FECHA_PRECIO_MATERIA_PRIMA, TIPO_PRECIO_MATERIA_PRIMA, CONDUCTOR, DOMINIO, DOMINIO_ACOPLADO, _
                            NUMERO_REMITO, TIPO_COSECHADOR, NUMERO_CUADRILLERO, NOMBRE_CUADRILLERO, IMPORTE_TOTAL, IMPORTE_LIQUIDACION_COMPRA, _
                            PESO_FACTURADO, COSTO_CUADRILLERO, FECHA_COSTO_CUADRILLERO, FECHA_VENCE_COSTO_CUADRILLERO, TIPO_COSTO_CUADRILLERO, _
                            IMPORTE_TOTAL_CUADRILLERO, IMPORTE_PAGADO_CUADRILLERO, REGISTRO_TIQUE_BRUTO, OBSERVACIONES, NUMERO_ALMACEN, NUMERO_LOTE, _
                            CONTROL_FACTURACION)

                    mTransaction.Commit()

                    ' The old grid row is removed and AcceptChanges is called. This keeps the
                    ' removal from lingering as a pending deletion in dtREGISTROS before the
                    ' updated row is imported.
                    bsRegistros.Remove(dg.CurrentRow.DataBoundItem)

                    dtREGISTROS.AcceptChanges()

                    ' The same base SELECT used to fill the grid is narrowed to the single saved
                    ' key, so the new row has every column the grid expects, including any the
                    ' SELECT derives.
                    Dim sql As String = oTIQUES_BASCULA.SQL & " WHERE " & _
                        "TIQUES_BASCULA.REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                        "TIQUES_BASCULA.REGISTRO = " & REGISTRO

                    ' The adapter builds its own connection from the string. It runs after Commit,
                    ' so it reads the committed values. Rows(0) assumes the row is found, and an
                    ' empty result would throw there.
                    Using da As New SqlClient.SqlDataAdapter(sql, CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                        Dim dt As New DataTable

                        da.Fill(dt)

                        ' ImportRow copies the row into the bound table with the columns it
                        ' shares, and the BindingSource shows it without a full reload.
                        dtREGISTROS.ImportRow(dt.Rows(0))

                        ' Find returns the index of the row whose REGISTRO matches. Setting
                        ' Position to it leaves the edited tique selected in the grid.
                        bsRegistros.Position = bsRegistros.Find("REGISTRO", REGISTRO)
                    End Using

                    MessageBox.Show("El registro fue grabado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Using
            End If

            ' Disposing the default instance makes the next use of
            ' frmMovimientos_tiques_bascula_grabar create a fresh form, so values from this edit
            ' are not carried into the next one.
            .Dispose()
        End With
    End Sub

#End Region

#Region "NUEVO"

    ''' <summary>
    ''' Reloads the grid with this week's tiques, Sunday through Saturday, then calls TOTALIZA.
    ''' </summary>
    Private Sub FiltroEstaSemanaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltroEstaSemanaToolStripMenuItem.Click
        ' Fill appends to a table, so the rows are cleared first and the grid shows only the new
        ' result.
        dtREGISTROS.Rows.Clear()

        Using conn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            conn.Open()
            ' DayOfWeek is 0 on Sunday, so Day − DayOfWeek is the week's Sunday and +6 is its
            ' Saturday. DateSerial rolls days that fall outside the month into the next or
            ' previous month. For example, on Wednesday the 2nd, 2 − 3 = −1 becomes the
            ' second-to-last day of the previous month. The yyyyMMdd literal is read by SQL Server
            ' the same way whatever its language setting.
            Dim sql As String = oTIQUES_BASCULA.SQL & " WHERE " & _
                "TIQUES_BASCULA.REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                "TIQUES_BASCULA.FECHA >= '" & Format(DateSerial(Date.Today.Year, Date.Today.Month, (Date.Today.Day - Date.Today.DayOfWeek)), "yyyyMMdd") & "' AND " & _
                "TIQUES_BASCULA.FECHA <= '" & Format(DateSerial(Date.Today.Year, Date.Today.Month, (Date.Today.Day - Date.Today.DayOfWeek) + 6), "yyyyMMdd") & "' " & _
                "ORDER BY TIQUES_BASCULA.FECHA, TIQUES_BASCULA.REGISTRO"
            Using da As New SqlClient.SqlDataAdapter(sql, conn)
                dtREGISTROS.Rows.Clear()

                da.Fill(dtREGISTROS)

                ' The count is read from the grid after Fill, so it relies on the grid being bound
                ' to dtREGISTROS through the BindingSource.
                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using
        End Using

        TOTALIZA()
    End Sub

    ''' <summary>
    ''' Adds a tique. It follows the same read-the-dialog steps as the modify handler, then inserts
    ''' in a transaction and appends the row read back from the database to the grid.
    ''' </summary>
    Private Sub NuevoToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton1.Click
        If Not oSeguridad.AGREGAR(USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub

        With frmMovimientos_tiques_bascula_grabar
            ' A key of 0 is what this form passes for a new tique, whereas the modify handler
            ' passes the selected key.
            .PARAMETRO_REGISTRO = 0
            .ShowDialog()

            If Not .CANCELADO Then
                Dim FECHA As Date
                Dim NUMERO_BASCULA As Short
                Dim NUMERO_TIQUE As Integer
                Dim TIPO_PRODUCTOR_MATERIA_PRIMA As TiposProductorMateriaPrimaENUM
                Dim REGISTRO_PRODUCTOR_MATERIA_PRIMA As Integer
                Dim NOMBRE As String
                Dim CODIGO As String
                Dim TIPO_OPERADOR As Byte
                Dim NUMERO_OPERADOR As String
                Dim PESO_ENTRADA As Decimal
                Dim FECHA_ENTRADA As Date
                Dim PESO_SALIDA As Decimal
                Dim PORCENTAJE_DESPERDICIO As Decimal
                Dim FECHA_SALIDA As Date
                Dim PESO_NETO_CALCULADO As Decimal
                Dim PESO_NETO_INGRESADO As Decimal
                Dim TIPO_PRECIO_MATERIA_PRIMA As TiposPrecioMateriaPrimaENUM
                Dim PRECIO_MATERIA_PRIMA As Decimal
                Dim FECHA_PRECIO_MATERIA_PRIMA As Date
                Dim IMPORTE_TOTAL As Decimal
                Dim CONDUCTOR As String
                Dim DOMINIO As String
                Dim DOMINIO_ACOPLADO As String
                Dim NUMERO_REMITO As String
                Dim TIPO_COSECHADOR As TiposCosechadorENUM
                Dim NUMERO_CUADRILLERO As Integer
                Dim NOMBRE_CUADRILLERO As String = ""
                Dim COSTO_CUADRILLERO As Decimal
                Dim FECHA_COSTO_CUADRILLERO As Date
                Dim FECHA_VENCE_COSTO_CUADRILLERO As Date
                Dim TIPO_COSTO_CUADRILLERO As TiposCostoCuadrilleroENUM
                Dim IMPORTE_TOTAL_CUADRILLERO As Decimal
                Dim OBSERVACIONES As String
                Dim REGISTRO_TIQUE_BRUTO As Integer
                Dim NUMERO_ALMACEN As Short
                Dim NUMERO_LOTE As String
                Dim CONTROL_FACTURACION As mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM

                FECHA = Date.Parse(.txtFecha.Text)
                NUMERO_BASCULA = Short.Parse(.txtNumero_bascula.Text)
                NUMERO_TIQUE = Integer.Parse(.txtNumero_tique.Text)
                CODIGO = .txtCodigo.Text
                TIPO_PRODUCTOR_MATERIA_PRIMA = .txtTipo_productor.SelectedValue

                ' The billing control is chosen from the producer type in the same way as on
                ' modify.
                If TIPO_PRODUCTOR_MATERIA_PRIMA = TiposProductorMateriaPrimaENUM.MATERIA_PRIMA_PEDIDO Then
                    CONTROL_FACTURACION = mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM.SOLO_FACTURAR
                Else
                    CONTROL_FACTURACION = mTiposGeneral.TiposControlFacturacionTiquesBasculaENUM.SIN_CONTROLAR
                End If

                If .txtNumero_proveedor.Text <> "" Then
                    REGISTRO_PRODUCTOR_MATERIA_PRIMA = Integer.Parse(.txtNumero_proveedor.Text)
                Else
                    REGISTRO_PRODUCTOR_MATERIA_PRIMA = Integer.MinValue
                End If
                NOMBRE = .txtNombre.Text

                If .txtTipo_operador.SelectedValue IsNot DBNull.Value Then
                    TIPO_OPERADOR = .txtTipo_operador.SelectedValue
                Else
                    TIPO_OPERADOR = Nothing
                End If

                NUMERO_OPERADOR = .txtNumero_operador.Text
                PESO_ENTRADA = Decimal.Parse(.txtPeso_entrada.Text)
                FECHA_ENTRADA = Date.Parse(.txtFecha_entrada.Text)
                PESO_SALIDA = Decimal.Parse(.txtPeso_salida.Text)
                PORCENTAJE_DESPERDICIO = Decimal.Parse(.txtPorcentaje_desperdicio.Text)
                FECHA_SALIDA = Date.Parse(.txtFecha_salida.Text)
                ' Same net-weight formula as on modify. For example, entry 25000, exit 10000 and
                ' 2% waste give 15000 × 0.98 = 14700.
                PESO_NETO_CALCULADO = (Decimal.Parse(.txtPeso_entrada.Text) - Decimal.Parse(.txtPeso_salida.Text)) * (1 - (Decimal.Parse(.txtPorcentaje_desperdicio.Text) / 100))
                PESO_NETO_INGRESADO = Decimal.Parse(.txtPeso_neto2.Text)
                TIPO_PRECIO_MATERIA_PRIMA = .txtTipo_precio_materia_prima.SelectedValue

                ' The price date, price and total are read here whatever price type is chosen.
                ' Empty boxes become the default date or Decimal.MinValue.
                If .txtFecha_precio_materia_prima.Text <> "  /  /" Then
                    FECHA_PRECIO_MATERIA_PRIMA = Date.Parse(.txtFecha_precio_materia_prima.Text)
                Else
                    FECHA_PRECIO_MATERIA_PRIMA = Nothing
                End If

                If .txtPrecio_materia_prima.Text <> "" Then
                    PRECIO_MATERIA_PRIMA = Decimal.Parse(.txtPrecio_materia_prima.Text)
                Else
                    PRECIO_MATERIA_PRIMA = Decimal.MinValue
                End If

                If .txtImporte_total.Text <> "" Then
                    IMPORTE_TOTAL = Decimal.Parse(.txtImporte_total.Text)
                Else
                    ' An empty total is saved as Decimal.MinValue on insert.
                    IMPORTE_TOTAL = Decimal.MinValue
                End If

                CONDUCTOR = .txtConductor.Text
                DOMINIO = .txtDominio.Text
                DOMINIO_ACOPLADO = .txtDominio_acoplado.Text
                NUMERO_REMITO = .txtNumero_remito.Text

                TIPO_COSECHADOR = .txtTipo_cosechador.SelectedValue
                ' As on modify, the crew-boss name is kept only when a number was entered.
                If .txtNumero_cuadrillero.Text <> "" Then
                    NUMERO_CUADRILLERO = Integer.Parse(.txtNumero_cuadrillero.Text)
                    NOMBRE_CUADRILLERO = .txtNombre_cuadrillero.Text
                Else
                    NUMERO_CUADRILLERO = Integer.MinValue
                    NOMBRE_CUADRILLERO = ""
                End If

                OBSERVACIONES = .txtObservaciones.Text

                If .txtCosto_cuadrillero.Text <> "" Then
                    COSTO_CUADRILLERO = Decimal.Parse(.txtCosto_cuadrillero.Text)
                Else
                    COSTO_CUADRILLERO = Decimal.MinValue
                End If

                If .txtFecha_costo_cuadrillero.Text <> "  /  /" Then
                    FECHA_COSTO_CUADRILLERO = Date.Parse(.txtFecha_costo_cuadrillero.Text)
                Else
                    FECHA_COSTO_CUADRILLERO = Nothing
                End If

                If .txtFecha_vence_costo_cuadrillero.Text <> "  /  /" Then
                    FECHA_VENCE_COSTO_CUADRILLERO = Date.Parse(.txtFecha_vence_costo_cuadrillero.Text)
                Else
                    FECHA_VENCE_COSTO_CUADRILLERO = Nothing
                End If

                TIPO_COSTO_CUADRILLERO = .txtTipo_costo_cuadrillero.SelectedValue

                If .txtImporte_total_cuadrillero.Text <> "" Then
                    IMPORTE_TOTAL_CUADRILLERO = Decimal.Parse(.txtImporte_total_cuadrillero.Text)
                Else
                    ' An empty crew-boss total is Decimal.MinValue on insert.
                    IMPORTE_TOTAL_CUADRILLERO = Decimal.MinValue
                End If

                If .txtRegistro_tique_bruto.Text <> "" Then
                    REGISTRO_TIQUE_BRUTO = Integer.Parse(.txtRegistro_tique_bruto.Text)
                Else
                    REGISTRO_TIQUE_BRUTO = Integer.MinValue
                End If

                NUMERO_ALMACEN = .NUMERO_ALMACEN
                NUMERO_LOTE = .txtNumero_lote.Text

                ' An expired license for the tique's date ends the handler before the connection
                ' and transaction are created.
                If LICENCIA_VENCIDA(FECHA) Then Exit Sub


                Using mConnection As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    mConnection.Open()

                    Dim mTransaction As SqlClient.SqlTransaction

                    mTransaction = mConnection.BeginTransaction
                    ' The Try covers the insert, the commit and the reload of the row, so a
                    ' failure in any of them ends in the error message below.
                    Try
                        ' INSERT returns the key of the new tique. The three literal zeros sit
                        ' where UPDATE takes the liquidation amount, invoiced weight and paid
                        ' crew-boss amount, so a new tique starts with all three at 0.
                        Dim REGISTRO As Integer = oTIQUES_BASCULA.INSERT(mTransaction, FECHA, NUMERO_BASCULA, NUMERO_TIQUE, TIPO_PRODUCTOR_MATERIA_PRIMA, _
                                                                        REGISTRO_PRODUCTOR_MATERIA_PRIMA, NOMBRE, TIPO_OPERADOR, NUMERO_OPERADOR, CODIGO, _
                                                                        PESO_ENTRADA, PESO_SALIDA, PORCENTAJE_DESPERDICIO, _
                                                                        PESO_NETO_CALCULADO, PESO_NETO_INGRESADO, FECHA_ENTRADA, FECHA_SALIDA, PRECIO_MATERIA_PRIMA, FECHA_PRECIO_MATERIA_PRIMA, TIPO_PRECIO_MATERIA_PRIMA, CONDUCTOR, DOMINIO, DOMINIO_ACOPLADO, _
                                                                        NUMERO_REMITO, TIPO_COSECHADOR, NUMERO_CUADRILLERO, NOMBRE_CUADRILLERO, IMPORTE_TOTAL, 0, 0, COSTO_CUADRILLERO, FECHA_COSTO_CUADRILLERO, FECHA_VENCE_COSTO_CUADRILLERO, TIPO_COSTO_CUADRILLERO, _
                                                                        IMPORTE_TOTAL_CUADRILLERO, 0, REGISTRO_TIQUE_BRUTO, OBSERVACIONES, NUMERO_ALMACEN, NUMERO_LOTE, _
                                                                        CONTROL_FACTURACION)

                        mTransaction.Commit()

                        ' The new row is read back by its returned key, scoped by REGISTRO_CUIT,
                        ' so the grid gets the same columns as after a filter.
                        Dim sql As String = oTIQUES_BASCULA.SQL & " WHERE " & _
                            "TIQUES_BASCULA.REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                            "TIQUES_BASCULA.REGISTRO = " & REGISTRO

                        Using da As New SqlClient.SqlDataAdapter(sql, CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                            Dim dt As New DataTable

                            da.Fill(dt)


                            dtREGISTROS.ImportRow(dt.Rows(0))

                            ' Positioning on the new key selects the tique that was just added.
                            bsRegistros.Position = bsRegistros.Find("REGISTRO", REGISTRO)
                        End Using

                        MessageBox.Show("El registro fue grabado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Catch ex As Exception
                        ' The exception is shown to the user and not rethrown, so the handler
                        ' still reaches Dispose.
                        oMessageBox.MostrarExepcion("Error al grabar el registro.", "MOVIMIENTOS > TIQUES DE BASCULA", ex, Nothing)

                        ' After Commit or Rollback a SqlTransaction's Connection is Nothing. If
                        ' the failure came after Commit, for example in the reload, the insert
                        ' stays saved and no rollback is attempted.
                        If mTransaction.Connection IsNot Nothing Then mTransaction.Rollback()
                    End Try
                End Using
            End If

            .Dispose()
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Escape runs the same code as the exit button. This handler only receives keys pressed in a
    ''' child control if the form's KeyPreview is on.
    ''' </summary>
    Private Sub frmMovimientos_tiques_bascula_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then SalirToolStripButton_Click(sender, e)
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reloads the grid with the current month's tiques.
    ''' </summary>
    Private Sub FiltroEsteMesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltroEsteMesToolStripMenuItem.Click
        dtREGISTROS.Rows.Clear()

        Using conn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            conn.Open()
            ' Day 0 of the next month is the last day of this one. For example, month 2 gives
            ' DateSerial(year, 3, 0), the last day of February whether it is the 28th or 29th. In
            ' December, month 13 rolls into January of the next year, and its day 0 is the 31st.
            Dim sql As String = oTIQUES_BASCULA.SQL & " WHERE " & _
                "TIQUES_BASCULA.REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                "TIQUES_BASCULA.FECHA >= '" & Format(DateSerial(Date.Today.Year, Date.Today.Month, 1), "yyyyMMdd") & "' AND " & _
                "TIQUES_BASCULA.FECHA <= '" & Format(DateSerial(Date.Today.Year, Date.Today.Month + 1, 0), "yyyyMMdd") & "' " & _
                "ORDER BY TIQUES_BASCULA.FECHA, TIQUES_BASCULA.REGISTRO"
            Using da As New SqlClient.SqlDataAdapter(sql, conn)
                dtREGISTROS.Rows.Clear()

                da.Fill(dtREGISTROS)

                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using
        End Using

        TOTALIZA()
    End Sub

    ''' <summary>
    ''' Reloads the grid with every tique from the first to the last day of the current year,
    ''' ordered by date and key.
    ''' </summary>
    Private Sub FiltroEsteAñoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltroEsteAñoToolStripMenuItem.Click
        dtREGISTROS.Rows.Clear()

        Using conn As New SqlClient.SqlConnection(CADENA_CONEXION_SQLSERVER(Integer.MinValue))
            conn.Open()
            Dim sql As String = oTIQUES_BASCULA.SQL & " WHERE " & _
                "TIQUES_BASCULA.REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                "TIQUES_BASCULA.FECHA >= '" & Format(DateSerial(Date.Today.Year, 1, 1), "yyyyMMdd") & "' AND " & _
                "TIQUES_BASCULA.FECHA <= '" & Format(DateSerial(Date.Today.Year, 12, 31), "yyyyMMdd") & "' " & _
                "ORDER BY TIQUES_BASCULA.FECHA, TIQUES_BASCULA.REGISTRO"
            Using da As New SqlClient.SqlDataAdapter(sql, conn)
                dtREGISTROS.Rows.Clear()

                da.Fill(dtREGISTROS)

                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using
        End Using

        TOTALIZA()
    End Sub

    ''' <summary>
    ''' Runs a search built by the search dialog. Its SQL_WHERE text is appended after the
    ''' REGISTRO_CUIT filter.
    ''' </summary>
    Private Sub BuscarParametrizadoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuscarParametrizadoToolStripMenuItem.Click
        With frmBuscar_tiques_bascula1
            .ShowDialog()

            If Not .CANCELADO Then
                dtREGISTROS.Rows.Clear()

                Dim sql As String = oTIQUES_BASCULA.SQL & " WHERE " & _
                                    "TIQUES_BASCULA.REGISTRO_CUIT = " & REGISTRO_CUIT & " AND " & _
                                    .SQL_WHERE

                Using da As New SqlClient.SqlDataAdapter(sql, CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    ' The three text criteria are sent as parameters for SQL_WHERE to use. Each is
                    ' wrapped in % so a LIKE finds the text anywhere, and an empty box gives "%%",
                    ' which matches any value.
                    da.SelectCommand.Parameters.AddWithValue("@CONDUCTOR", "%" & .txtConductor.Text & "%")
                    da.SelectCommand.Parameters.AddWithValue("@DOMINIO", "%" & .txtDominio.Text & "%")
                    da.SelectCommand.Parameters.AddWithValue("@DOMINIO_ACOPLADO", "%" & .txtDominio_acoplado.Text & "%")
                    dtREGISTROS.Rows.Clear()

                    da.Fill(dtREGISTROS)

                    If dg.Rows.Count = 0 Then
                        MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End Using
            End If

            ' The search dialog's default instance is disposed, so the next search starts from a
            ' fresh form.
            .Dispose()
        End With

        ' TOTALIZA runs even when the search was cancelled and the grid still holds the previous
        ' rows.
        TOTALIZA()
    End Sub

End Class
