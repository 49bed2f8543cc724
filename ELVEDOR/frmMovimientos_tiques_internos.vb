Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT
Imports AlnoNor
Imports ELVEDOR.Module1
Public Class frmMovimientos_tiques_internos
    ''' <summary>
    ''' Backing table for the grid. Every filter and search refills this one instance instead of
    ''' replacing it. Rows are added, removed and re-imported here after each write, so the grid and
    ''' the status-bar totals always read from it.
    ''' </summary>
    Dim dtREGISTROS As New DataTable
    ''' <summary>
    ''' Sits between dtREGISTROS and the grid. Display order comes from its Sort, and Find is used
    ''' on it to move the cursor back to an edited record.
    ''' </summary>
    Dim bsRegistros As New BindingSource

    ''' <summary>
    ''' Builds the form: it sets who may see the audit columns, then loads today's tickets for the
    ''' current REGISTRO_CUIT. Only here is the table bound to the grid, so later handlers only need
    ''' to clear and refill dtREGISTROS.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        'TRATAMIENTO PARA QUE SOLO LOS USUARIOS DEL GRUPO SUPERVISORES PUEDAN VER LOS CAMPOS DE AUDITORIA
        If oSEGURIDAD_USUARIOS_GRUPOS.EXISTE(mDB.USUARIO, "SUPERVISORES") Then
            dgcf_alta.Visible = True
            dgcf_modi.Visible = True
            dgcUsuario.Visible = True
        Else
            dgcf_alta.Visible = False
            dgcf_modi.Visible = False
            dgcUsuario.Visible = False
        End If


        Me.WindowState = FormWindowState.Maximized

        Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

            SQL_CONNECTION.Open()

            ' The shared base SELECT from oTIQUES_BASCULA_INTERNOS gets the company filter and a
            ' single date. The same base query is reused with different WHERE clauses by every
            ' load in this form.
            Dim sql As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.FECHA = @FECHA ORDER BY TIQUES_BASCULA_INTERNOS.FECHA, TIQUES_BASCULA_INTERNOS.REGISTRO"

            Using dt_adapter As New SqlClient.SqlDataAdapter(sql, SQL_CONNECTION)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                ' The date is sent as a yyyyMMdd string, not as a Date. The same text format is
                ' used by every date filter in this form.
                dt_adapter.SelectCommand.Parameters.AddWithValue("@FECHA", Format(Date.Today, "yyyyMMdd"))

                dtREGISTROS.Rows.Clear()
                dt_adapter.Fill(dtREGISTROS)
                ' REGISTRO becomes the primary key once the table has columns. From then on,
                ' ImportRow of a REGISTRO already present raises a constraint error. That is why
                ' each write handler removes the old row and calls AcceptChanges before importing
                ' the refreshed copy.
                dtREGISTROS.PrimaryKey = New DataColumn() {dtREGISTROS.Columns("REGISTRO")}
                bsRegistros.DataSource = dtREGISTROS
                ' This sort overrides the SQL ORDER BY for display, so the grid shows date, then
                ' scale number, then ticket number, whatever order the rows arrived in.
                bsRegistros.Sort = "FECHA, NUMERO_BASCULA, NUMERO_TIQUE"
                ' With automatic columns off, only the columns defined at design time appear. Each
                ' one must be bound to a column name that the base SQL returns.
                dg.AutoGenerateColumns = False
                dg.DataSource = bsRegistros

            End Using

        End Using

        ' The status bar is recomputed after each full reload of the table: here, in the four date
        ' filters and in the parameterized search.
        TOTALIZA()
    End Sub

    ''' <summary>
    ''' Reloads only today's tickets into the already bound table. It runs the same query as the
    ''' constructor but does not touch the primary key or the binding.
    ''' </summary>
    Private Sub FiltroHoyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltroHoyToolStripMenuItem.Click

        Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

            SQL_CONNECTION.Open()

            Dim sql As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.FECHA = @FECHA ORDER BY TIQUES_BASCULA_INTERNOS.FECHA, TIQUES_BASCULA_INTERNOS.REGISTRO"

            Using dt_adapter As New SqlClient.SqlDataAdapter(sql, SQL_CONNECTION)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@FECHA", Format(Date.Today, "yyyyMMdd"))

                dtREGISTROS.Rows.Clear()
                dt_adapter.Fill(dtREGISTROS)

                ' The grid is bound to the refilled table, so its row count here equals the number
                ' of rows just fetched. Zero rows only shows a notice, and the empty table stays
                ' loaded.
                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using

        End Using

        TOTALIZA()
    End Sub


    ''' <summary>
    ''' Edits the selected ticket. The user needs the modify permission, an unannulled ticket is
    ''' required, and the edit dialog collects the data. The update runs in a transaction, and the
    ''' grid row is then replaced by a fresh copy read from the database.
    ''' </summary>
    Private Sub ModificarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificarToolStripButton1.Click

        If oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then

            If dg.CurrentRow Is Nothing Then

                MessageBox.Show("Seleccione un registro.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            End If

            ' Only the current row is edited, even when several rows are selected.
            Dim REGISTRO As Integer = dg.CurrentRow.Cells("dgcRegistro").Value

            ' Annulled tickets are refused before the dialog opens. The check queries the
            ' database, not the grid row.
            If oTIQUES_BASCULA_INTERNOS.SELECT_ANULADO(REGISTRO) Then

                oMessageBox.MostrarError("No puede modificar un tique anulado.", "MOVIMIENTOS > TIQUES DE BASCULA" & vbNewLine & "COMANDO: Modificar")
                Exit Sub

            End If

            ' Uses the form's default instance and passes the selected REGISTRO so the dialog
            ' opens on that record. Calling Dispose at the end means the next use of the default
            ' instance gets a new form.
            With frmMovimientos_tiques_internos_manual_grabar
                .PARAMETRO_REGISTRO = REGISTRO
                .ShowDialog()

                If Not .CANCELADO Then

                    ' Every numeric and date field is parsed straight from the dialog's text. This
                    ' handler has no Try, so text that does not parse raises an exception out of
                    ' the handler before anything is written.
                    Dim Fecha As Date = Date.Parse(.txtFecha.Text)
                    Dim NUMERO_BASCULA As Short = Short.Parse(.txtNumero_bascula.Text)
                    Dim NUMERO_TIQUE As Integer = Integer.Parse(.txtNumero_tique.Text)

                    Dim CODIGO As String = .txtCodigo.Text
                    Dim PESO_INICIAL As Decimal = Decimal.Parse(.txtPeso_inicial.Text)
                    Dim FECHA_INCIAL As Date = Date.Parse(.txtFecha_incial.Text)
                    Dim PESO_FINAL As Decimal = Decimal.Parse(.txtPeso_final.Text)
                    Dim PORCENTAJE_DESPERDICIO As Decimal = Decimal.Parse(.txtPorcentaje_desperdicio.Text)
                    Dim FECHA_FINAL As Date = Date.Parse(.txtFecha_final.Text)
                    Dim PESO_NETO As Decimal

                    ' The net weight is the absolute difference between the two weighings, less
                    ' the waste percentage. Either one may be the larger. Example: initial 12000,
                    ' final 30000 and waste 2 give (30000 - 12000) × (1 - 0.02) = 17640. Initial
                    ' 30000 and final 12000 give the same 17640.
                    If Decimal.Parse(.txtPeso_final.Text) >= Decimal.Parse(.txtPeso_inicial.Text) Then
                        PESO_NETO = (Decimal.Parse(.txtPeso_final.Text) - Decimal.Parse(.txtPeso_inicial.Text)) * (1 - (Decimal.Parse(.txtPorcentaje_desperdicio.Text) / 100))
                    Else
                        PESO_NETO = (Decimal.Parse(.txtPeso_inicial.Text) - Decimal.Parse(.txtPeso_final.Text)) * (1 - (Decimal.Parse(.txtPorcentaje_desperdicio.Text) / 100))
                    End If

                    Dim CONDUCTOR As String = .txtConductor.Text
                    Dim DOMINIO As String = .txtDominio.Text
                    Dim DOMINIO_ACOPLADO As String = .txtDominio_acoplado.Text
                    Dim NUMERO_REMITO As String = .txtNumero_remito.Text

                    Dim NUMERO_LOTE As String
                    Dim NUMERO_PROVEEDOR As Nullable(Of Integer)

                    Dim TIPO_DESTINO As TiposDestinoTiqueBasculaENUM = .txtTipo_destino.SelectedValue
                    Dim NUMERO_DESTINO As Integer
                    Dim NOMBRE_DESTINO As String
                    ' When the destination type is MATERIA_PRIMA_INGRESADA_AL_CORRAL_DE_FAENA, the
                    ' destination number is sent as Int32.MinValue and the name as an empty
                    ' string. For any other type the number must parse from the dialog.
                    If Not TIPO_DESTINO = TiposDestinoTiqueBasculaENUM.MATERIA_PRIMA_INGRESADA_AL_CORRAL_DE_FAENA Then
                        NUMERO_DESTINO = Integer.Parse(.txtNumero_destino.Text)
                        NOMBRE_DESTINO = .txtNombre_destino.Text
                    Else
                        NUMERO_DESTINO = System.Int32.MinValue
                        NOMBRE_DESTINO = ""
                    End If
                    Dim CODIGO_MATERIA_PRIMA_DESTINO As String = .txtCodigo_materia_prima_destino.Text

                    Dim TIPO_PROCEDENCIA As TiposProcedenciaTiqueBasculaENUM = .txtTipo_procedencia.SelectedValue
                    Dim NUMERO_PROCEDENCIA As Integer
                    Dim NOMBRE_PROCEDENCIA As String
                    ' The source follows the same rule. PROCEDENCIA_SIN_INFORMACION sends
                    ' Int32.MinValue and an empty name, and every other type parses the number.
                    If Not TIPO_PROCEDENCIA = TiposProcedenciaTiqueBasculaENUM.PROCEDENCIA_SIN_INFORMACION Then
                        NUMERO_PROCEDENCIA = Integer.Parse(.txtNumero_procedencia.Text)
                        NOMBRE_PROCEDENCIA = .txtNombre_procedencia.Text
                    Else
                        NUMERO_PROCEDENCIA = System.Int32.MinValue
                        NOMBRE_PROCEDENCIA = ""
                    End If

                    Dim OBSERVACIONES As String = .txtObservaciones.Text

                    NUMERO_LOTE = .txtNumero_lote.Text

                    ' The supplier number has three outcomes here. Field disabled gives
                    ' Integer.MinValue. Enabled but empty gives 0. Enabled with text gives the
                    ' parsed value.
                    If .txtNumero_proveedor_stock.Enabled Then
                        If .txtNumero_proveedor_stock.Text <> "" Then
                            NUMERO_PROVEEDOR = Integer.Parse(.txtNumero_proveedor_stock.Text)
                        Else
                            NUMERO_PROVEEDOR = 0
                        End If
                    Else
                        NUMERO_PROVEEDOR = Integer.MinValue
                    End If

                    ' The parent record is looked up from the edited REGISTRO. It is passed as the
                    ' last argument of UPDATE.
                    Dim REGISTRO_PADRE As Integer = oTIQUES_BASCULA_INTERNOS.SELECT_REGISTRO_TIQUE_BASCULA_INICIAL(REGISTRO)

                    ' The license check uses the ticket date. When it fails, the handler leaves
                    ' before any connection is opened, so nothing is written.
                    If LICENCIA_VENCIDA(Fecha) Then Exit Sub

                    Using mySqlConnection As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

                        mySqlConnection.Open()

                        Dim myTransacction As SqlClient.SqlTransaction
                        myTransacction = mySqlConnection.BeginTransaction()

                        ' UPDATE takes its arguments by position, in a different order from INSERT
                        ' in the new-ticket handler. Here NUMERO_LOTE and NUMERO_PROVEEDOR come
                        ' before the source fields, and OBSERVACIONES comes after them.
                        oTIQUES_BASCULA_INTERNOS.UPDATE(myTransacction, REGISTRO, Fecha, NUMERO_BASCULA, NUMERO_TIQUE, CODIGO, TIPO_DESTINO, NUMERO_DESTINO, NOMBRE_DESTINO, CODIGO_MATERIA_PRIMA_DESTINO, PESO_INICIAL, PESO_FINAL, PORCENTAJE_DESPERDICIO, PESO_NETO, FECHA_INCIAL, FECHA_FINAL, CONDUCTOR, DOMINIO, DOMINIO_ACOPLADO, NUMERO_REMITO, NUMERO_LOTE, NUMERO_PROVEEDOR, TIPO_PROCEDENCIA, NUMERO_PROCEDENCIA, NOMBRE_PROCEDENCIA, OBSERVACIONES, REGISTRO_PADRE)

                        myTransacction.Commit()

                        ' Removing through the BindingSource marks the row deleted. AcceptChanges
                        ' then drops it from the table, which frees its REGISTRO key for the
                        ' ImportRow below.
                        bsRegistros.Remove(dg.CurrentRow.DataBoundItem)
                        dtREGISTROS.AcceptChanges()

                        Dim sql As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.REGISTRO = @REGISTRO"
                        ' The refreshed row is read after the commit, through an adapter given
                        ' only a connection string. The adapter opens and closes its own
                        ' connection.
                        Using dt_adapter As New SqlClient.SqlDataAdapter(sql, mDB.CADENA_CONEXION_SQLSERVER)
                            dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                            dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                            Dim dt As New DataTable
                            dt_adapter.Fill(dt)
                            ' This assumes the SELECT by REGISTRO_CUIT and REGISTRO returns at
                            ' least one row. Only the first row is imported.
                            dtREGISTROS.ImportRow(dt.Rows(0))
                            ' Find searches the sorted view, so the cursor lands on the
                            ' re-imported ticket wherever the sort has placed it.
                            bsRegistros.Position = bsRegistros.Find("REGISTRO", REGISTRO)
                        End Using

                        MessageBox.Show("El registro fue grabado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End Using

                End If
                .Dispose()

            End With

        End If

    End Sub
    ''' <summary>
    ''' Loads the current week, from the Sunday before or on today through the following Sunday, so
    ''' eight days are included.
    ''' </summary>
    Private Sub FiltroEstaSemanaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltroEstaSemanaToolStripMenuItem.Click

        dtREGISTROS.Rows.Clear()

        Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

            SQL_CONNECTION.Open()

            Dim sql As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.FECHA >= @FECHA_DESDE AND TIQUES_BASCULA_INTERNOS.FECHA <= @FECHA_HASTA ORDER BY TIQUES_BASCULA_INTERNOS.FECHA, TIQUES_BASCULA_INTERNOS.REGISTRO"

            Using dt_adapter As New SqlClient.SqlDataAdapter(sql, SQL_CONNECTION)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                ' DayOfWeek counts Sunday as 0. On a Wednesday the 10th it is 3, so the start is
                ' day 10 - 3 = 7. Near a month start the day can go to zero or below, for example
                ' a Tuesday the 2nd gives day 0. DateSerial rolls such a value back into the
                ' previous month.
                dt_adapter.SelectCommand.Parameters.AddWithValue("@FECHA_DESDE", Format(DateSerial(Date.Today.Year, Date.Today.Month, Date.Today.Day - Date.Today.DayOfWeek), "yyyyMMdd"))
                ' The end is the start plus 7. The Wednesday the 10th example gives day 14.
                ' DateSerial rolls a day past the month's end into the next month.
                dt_adapter.SelectCommand.Parameters.AddWithValue("@FECHA_HASTA", Format(DateSerial(Date.Today.Year, Date.Today.Month, Date.Today.Day - Date.Today.DayOfWeek + 7), "yyyyMMdd"))

                dtREGISTROS.Rows.Clear()
                dt_adapter.Fill(dtREGISTROS)

                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using

        End Using

        TOTALIZA()
    End Sub

    ''' <summary>
    ''' Creates a ticket through the same edit dialog. Any exception in the insert, the refetch or
    ''' the message is shown to the user, and then the transaction is rolled back.
    ''' </summary>
    Private Sub NuevoToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton1.Click

        If oSeguridad.AGREGAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then

            With frmMovimientos_tiques_internos_manual_grabar
                ' A REGISTRO of 0 is passed here, where the edit handler passes the selected
                ' record.
                .PARAMETRO_REGISTRO = 0
                .ShowDialog()

                If Not .CANCELADO Then

                    Dim Fecha As Date = Date.Parse(.txtFecha.Text)
                    Dim NUMERO_BASCULA As Short = Short.Parse(.txtNumero_bascula.Text)
                    Dim NUMERO_TIQUE As Integer = Integer.Parse(.txtNumero_tique.Text)

                    Dim CODIGO As String = .txtCodigo.Text
                    Dim PESO_INICIAL As Decimal = Decimal.Parse(.txtPeso_inicial.Text)
                    Dim FECHA_INCIAL As Date = Date.Parse(.txtFecha_incial.Text)
                    Dim PESO_FINAL As Decimal = Decimal.Parse(.txtPeso_final.Text)
                    Dim PORCENTAJE_DESPERDICIO As Decimal = Decimal.Parse(.txtPorcentaje_desperdicio.Text)
                    Dim FECHA_FINAL As Date = Date.Parse(.txtFecha_final.Text)
                    Dim PESO_NETO As Decimal

                    If Decimal.Parse(.txtPeso_final.Text) >= Decimal.Parse(.txtPeso_inicial.Text) Then
                        PESO_NETO = (Decimal.Parse(.txtPeso_final.Text) - Decimal.Parse(.txtPeso_inicial.Text)) * (1 - (Decimal.Parse(.txtPorcentaje_desperdicio.Text) / 100))
                    Else
                        PESO_NETO = (Decimal.Parse(.txtPeso_inicial.Text) - Decimal.Parse(.txtPeso_final.Text)) * (1 - (Decimal.Parse(.txtPorcentaje_desperdicio.Text) / 100))
                    End If

                    Dim CONDUCTOR As String = .txtConductor.Text
                    Dim DOMINIO As String = .txtDominio.Text
                    Dim DOMINIO_ACOPLADO As String = .txtDominio_acoplado.Text
                    Dim NUMERO_REMITO As String = .txtNumero_remito.Text

                    Dim NUMERO_LOTE As String
                    Dim NUMERO_PROVEEDOR As Nullable(Of Integer)

                    Dim TIPO_DESTINO As TiposDestinoTiqueBasculaENUM = .txtTipo_destino.SelectedValue
                    ' The sentinel rule differs from the edit handler's. Here OTROS sends
                    ' Integer.MinValue, and the destination name is always taken from the dialog.
                    Dim NUMERO_DESTINO As Integer = If(TIPO_DESTINO = TiposDestinoTiqueBasculaENUM.OTROS, Integer.MinValue, Integer.Parse(.txtNumero_destino.Text))
                    Dim NOMBRE_DESTINO As String = .txtNombre_destino.Text
                    Dim CODIGO_MATERIA_PRIMA_DESTINO As String = .txtCodigo_materia_prima_destino.Text

                    Dim TIPO_PROCEDENCIA As TiposProcedenciaTiqueBasculaENUM = .txtTipo_procedencia.SelectedValue
                    ' The source uses the same rule as the destination here: OTROS means
                    ' Integer.MinValue, and any other type parses the number.
                    Dim NUMERO_PROCEDENCIA As Integer = If(TIPO_PROCEDENCIA = TiposProcedenciaTiqueBasculaENUM.OTROS, Integer.MinValue, Integer.Parse(.txtNumero_procedencia.Text))
                    Dim NOMBRE_PROCEDENCIA As String = .txtNombre_procedencia.Text

                    Dim OBSERVACIONES As String = .txtObservaciones.Text

                    NUMERO_LOTE = .txtNumero_lote.Text

                    ' Text in the field is parsed whether or not the field is enabled. Empty text
                    ' gives 0 when the field is enabled and Integer.MinValue when it is disabled.
                    If .txtNumero_proveedor_stock.Text <> "" Then
                        NUMERO_PROVEEDOR = Integer.Parse(.txtNumero_proveedor_stock.Text)
                    Else
                        NUMERO_PROVEEDOR = If(.txtNumero_proveedor_stock.Enabled, 0, Integer.MinValue)
                    End If

                    If LICENCIA_VENCIDA(Fecha) Then Exit Sub

                    Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

                        SQL_CONNECTION.Open()
                        Dim transaction As SqlClient.SqlTransaction
                        transaction = SQL_CONNECTION.BeginTransaction
                        Try
                            Dim REGISTRO As Integer
                            ' INSERT returns the REGISTRO of the new row, which the refetch below
                            ' uses. Its argument order is not UPDATE's: OBSERVACIONES comes before
                            ' the source fields, and NUMERO_LOTE and NUMERO_PROVEEDOR come after
                            ' them, followed by a literal 0.
                            REGISTRO = oTIQUES_BASCULA_INTERNOS.INSERT(transaction, Fecha, NUMERO_BASCULA, NUMERO_TIQUE, CODIGO, TIPO_DESTINO, NUMERO_DESTINO, NOMBRE_DESTINO, CODIGO_MATERIA_PRIMA_DESTINO, PESO_INICIAL, PESO_FINAL, PORCENTAJE_DESPERDICIO, PESO_NETO, FECHA_INCIAL, FECHA_FINAL, CONDUCTOR, DOMINIO, DOMINIO_ACOPLADO, NUMERO_REMITO, OBSERVACIONES, TIPO_PROCEDENCIA, NUMERO_PROCEDENCIA, NOMBRE_PROCEDENCIA, NUMERO_LOTE, NUMERO_PROVEEDOR, 0)

                            transaction.Commit()

                            Dim sql As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.REGISTRO = @REGISTRO"
                            ' The new ticket is appended to the grid by reading it back through
                            ' the same base query. The table is not reloaded, so rows that do not
                            ' match the active filter can appear until the next reload.
                            Using dt_adapter As New SqlClient.SqlDataAdapter(sql, mDB.CADENA_CONEXION_SQLSERVER)
                                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                                Dim dt As New DataTable
                                dt_adapter.Fill(dt)
                                dtREGISTROS.ImportRow(dt.Rows(0))
                                bsRegistros.Position = bsRegistros.Find("REGISTRO", REGISTRO)
                            End Using

                            MessageBox.Show("El registro fue grabado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

                        Catch ex As Exception
                            ' The error message is shown before Rollback is called on the
                            ' transaction.
                            oMessageBox.MostrarExepcion("Error al grabar el registro.", "MOVIMIENTOS > TIQUES DE BASCULA", ex)
                            transaction.Rollback()
                        End Try

                    End Using

                End If
                .Dispose()
                'eliminar instancia

            End With
        End If

    End Sub

    ''' <summary>
    ''' Escape goes through the same path as the exit button.
    ''' </summary>
    Private Sub frmMovimientos_tiques_bascula_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then SalirToolStripButton_Click(sender, e)

    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SalirToolStripButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the current calendar month, from day 1 to its last day.
    ''' </summary>
    Private Sub FiltroEsteMesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltroEsteMesToolStripMenuItem.Click

        dtREGISTROS.Rows.Clear()

        Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

            SQL_CONNECTION.Open()

            Dim sql As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.FECHA >= @FECHA_DESDE AND TIQUES_BASCULA_INTERNOS.FECHA <= @FECHA_HASTA ORDER BY TIQUES_BASCULA_INTERNOS.FECHA, TIQUES_BASCULA_INTERNOS.REGISTRO"

            Using dt_adapter As New SqlClient.SqlDataAdapter(sql, SQL_CONNECTION)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@FECHA_DESDE", Format(DateSerial(Date.Today.Year, Date.Today.Month, 1), "yyyyMMdd"))
                ' Day 0 of the next month is the last day of this month. In month 2 this gives the
                ' last day of February, leap years included. In month 12, Month + 1 = 13 rolls to
                ' the next year's January, and day 0 of it is December 31.
                dt_adapter.SelectCommand.Parameters.AddWithValue("@FECHA_HASTA", Format(DateSerial(Date.Today.Year, Date.Today.Month + 1, 0), "yyyyMMdd"))

                dtREGISTROS.Rows.Clear()
                dt_adapter.Fill(dtREGISTROS)

                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using

        End Using

        TOTALIZA()
    End Sub

    ''' <summary>
    ''' Loads the whole current calendar year, from January 1 to December 31.
    ''' </summary>
    Private Sub FiltroEsteAñoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiltroEsteAñoToolStripMenuItem.Click

        dtREGISTROS.Rows.Clear()

        Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

            SQL_CONNECTION.Open()

            Dim sql As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.FECHA >= @FECHA_DESDE AND TIQUES_BASCULA_INTERNOS.FECHA <= @FECHA_HASTA ORDER BY TIQUES_BASCULA_INTERNOS.FECHA, TIQUES_BASCULA_INTERNOS.REGISTRO"

            Using dt_adapter As New SqlClient.SqlDataAdapter(sql, SQL_CONNECTION)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@FECHA_DESDE", Format(DateSerial(Date.Today.Year, 1, 1), "yyyyMMdd"))
                dt_adapter.SelectCommand.Parameters.AddWithValue("@FECHA_HASTA", Format(DateSerial(Date.Today.Year, 12, 31), "yyyyMMdd"))

                dtREGISTROS.Rows.Clear()
                dt_adapter.Fill(dtREGISTROS)

                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using

        End Using

        TOTALIZA()
    End Sub

    ''' <summary>
    ''' Runs a search whose extra conditions come from the search dialog's SQL_WHERE, appended after
    ''' the company filter with AND. Cancelling the dialog leaves the table as it was.
    ''' </summary>
    Private Sub BuscarParametrizadoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuscarParametrizadoToolStripMenuItem.Click

        With frmBuscar_tiques_bascula_internos1
            .ShowDialog()

            If .CANCELADO = False Then

                dtREGISTROS.Rows.Clear()

                ' SQL_WHERE is inserted into the SQL text as it stands. The only values sent as
                ' parameters are the company and the three text fields below.
                Dim sql As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND " & .SQL_WHERE
                Using dt_adapter As New SqlClient.SqlDataAdapter(sql, mDB.CADENA_CONEXION_SQLSERVER)
                    dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    ' The three text filters are always supplied, each wrapped in % for substring
                    ' matching with LIKE. An empty box becomes "%%", which matches any non-null
                    ' value.
                    dt_adapter.SelectCommand.Parameters.AddWithValue("@CONDUCTOR", "%" & .txtConductor.Text & "%")
                    dt_adapter.SelectCommand.Parameters.AddWithValue("@DOMINIO", "%" & .txtDominio.Text & "%")
                    dt_adapter.SelectCommand.Parameters.AddWithValue("@DOMINIO_ACOPLADO", "%" & .txtDominio_acoplado.Text & "%")

                    dtREGISTROS.Rows.Clear()
                    dt_adapter.Fill(dtREGISTROS)

                    If dg.Rows.Count = 0 Then MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

                End Using

            End If
            .Dispose()

        End With

        ' This runs even after a cancelled search. In that case it only recomputes the totals of
        ' the rows already loaded.
        TOTALIZA()
    End Sub

    ''' <summary>
    ''' Deletes every selected ticket, each in its own connection and transaction. A failure partway
    ''' through leaves the earlier deletes committed.
    ''' </summary>
    Private Sub BorrarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton1.Click
        If oSeguridad.BORRAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then

            If dg.CurrentRow Is Nothing Then
                oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > TIQUES DE BASCULA > Borrar.")
                Exit Sub
            End If

            ' With nothing selected, the current row is selected, so the count shown in the
            ' confirmation and the loop below always cover at least one row.
            If dg.SelectedRows.Count = 0 Then dg.CurrentRow.Selected = True

            ' The default button is No, so pressing Enter cancels.
            If MessageBox.Show("Está seguro que desea borrar " & dg.SelectedRows.Count & " registros ?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.No Then Exit Sub

            ' The bound Count - 1 is evaluated once, so the loop runs as many times as there were
            ' selected rows at the start.
            For i As Integer = 0 To dg.SelectedRows.Count - 1

                ' Index 0 is read on every pass. Removing the bound item below takes that row out
                ' of the grid and its selection, so the next selected row moves to index 0.
                Dim REGISTRO As Integer = dg.SelectedRows.Item(0).Cells("dgcRegistro").Value

                Using CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

                    CONNECTION.Open()

                    Dim transacction As SqlClient.SqlTransaction
                    transacction = CONNECTION.BeginTransaction

                    oTIQUES_BASCULA_INTERNOS.DELETE(transacction, REGISTRO)

                    transacction.Commit()

                End Using

                ' Remove followed by AcceptChanges physically drops the row, so the grid and
                ' SelectedRows shrink before the next pass.
                bsRegistros.Remove(dg.SelectedRows.Item(0).DataBoundItem)
                dtREGISTROS.AcceptChanges()

            Next

            dtREGISTROS.AcceptChanges()
            MessageBox.Show("El registro ha sido borrado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub

    ''' <summary>
    ''' Annuls the selected ticket with the user's remarks. It needs the modify permission and a
    ''' ticket that is not annulled yet. The grid row is then replaced with a fresh copy so the
    ''' annulled state shows.
    ''' </summary>
    Private Sub AnularToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnularToolStripMenuItem1.Click

        If oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then

            If dg.CurrentRow Is Nothing Then
                oMessageBox.MostrarError("Seleccione un registro", "MOVIMIENTOS > TIQUES DE BASCULA > Anular tique de báscula.")
                Exit Sub
            End If

            Dim REGISTRO As Integer = dg.CurrentRow.Cells("dgcRegistro").Value

            If oTIQUES_BASCULA_INTERNOS.SELECT_ANULADO(REGISTRO) Then
                oMessageBox.MostrarError("El tique de báscula ya había sido anulado.", "MOVIMIENTOS > TIQUES DE BASCULA > Anular tique de báscula.")
                Exit Sub
            End If

            ' The cancel flag and the remarks are copied to locals before the dialog is disposed,
            ' because both are used after Dispose.
            Dim CANCELADO As Boolean
            Dim OBSERVACIONES As String = ""

            With frmMovimientos_tiques_bascula_anular
                .ShowDialog()
                If Not .CANCELADO Then
                    OBSERVACIONES = .txtObservaciones.Text
                    CANCELADO = False
                Else
                    CANCELADO = True
                End If
                .Dispose()
            End With

            If CANCELADO Then Exit Sub
            ' The confirmation comes after the remarks dialog, so the user is asked twice before
            ' the change is written.
            If MessageBox.Show("Está seguro que desea anular el registro?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.No Then Exit Sub

            ' UPDATE_ANULAR is the only database write in this step. Its transaction is committed
            ' before the grid is touched.
            Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

                SQL_CONNECTION.Open()
                Dim transaction As SqlClient.SqlTransaction
                transaction = SQL_CONNECTION.BeginTransaction
                'MODIFICAR
                oTIQUES_BASCULA_INTERNOS.UPDATE_ANULAR(transaction, REGISTRO, OBSERVACIONES)
                transaction.Commit()

            End Using

            ' The remove, AcceptChanges and ImportRow sequence is the same as in the edit handler.
            ' Without AcceptChanges the import would collide with the primary key.
            bsRegistros.Remove(dg.CurrentRow.DataBoundItem)
            dtREGISTROS.AcceptChanges()

            Dim SQL As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.REGISTRO = @REGISTRO"
            Using dt_adapter As New SqlClient.SqlDataAdapter(SQL, mDB.CADENA_CONEXION_SQLSERVER)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                Dim dt As New DataTable
                dt_adapter.Fill(dt)
                dtREGISTROS.ImportRow(dt.Rows(0))
                bsRegistros.Position = bsRegistros.Find("REGISTRO", REGISTRO)
            End Using

            MessageBox.Show("El registro ha sido anulado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub
    ''' <summary>
    ''' This is the reverse of annulling. It requires a ticket that is already annulled and reuses
    ''' the annul dialog to collect the remarks that go with the reversal.
    ''' </summary>
    Private Sub RevertirAnularToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevertirAnularToolStripMenuItem2.Click

        If oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then

            If dg.CurrentRow Is Nothing Then
                MessageBox.Show("Seleccione un registro.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim REGISTRO As Integer = dg.CurrentRow.Cells("dgcRegistro").Value

            'VALIDAR SI ESTA ANULADO
            If oTIQUES_BASCULA_INTERNOS.SELECT_ANULADO(REGISTRO) = False Then
                MessageBox.Show("El tique no había sido anulado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim CANCELADO As Boolean
            Dim OBSERVACIONES As String = ""

            ' The dialog is the same one used for annulling. Only its remarks text and its cancel
            ' flag are read.
            With frmMovimientos_tiques_bascula_anular
                .ShowDialog()
                If Not .CANCELADO Then
                    OBSERVACIONES = .txtObservaciones.Text
                    CANCELADO = False
                Else
                    CANCELADO = True
                End If
                .Dispose()
            End With

            If CANCELADO Then Exit Sub
            If MessageBox.Show("Está seguro que desea revertir la anulación del registro?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = MsgBoxResult.No Then Exit Sub

            Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)

                SQL_CONNECTION.Open()
                Dim transaction As SqlClient.SqlTransaction
                transaction = SQL_CONNECTION.BeginTransaction
                'MODIFICAR
                oTIQUES_BASCULA_INTERNOS.UPDATE_REVERTIR_ANULAR(transaction, REGISTRO, OBSERVACIONES)
                transaction.Commit()

            End Using

            ' The grid row is refreshed so the restored state replaces the annulled one.
            bsRegistros.Remove(dg.CurrentRow.DataBoundItem)
            dtREGISTROS.AcceptChanges()

            Dim SQL As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.REGISTRO = @REGISTRO"
            Using dt_adapter As New SqlClient.SqlDataAdapter(SQL, mDB.CADENA_CONEXION_SQLSERVER)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                Dim dt As New DataTable
                dt_adapter.Fill(dt)
                dtREGISTROS.ImportRow(dt.Rows(0))
                bsRegistros.Position = bsRegistros.Find("REGISTRO", REGISTRO)
            End Using

            MessageBox.Show("La anulación ha sido revertida.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

    End Sub
    ''' <summary>
    ''' Prints the selected ticket through oImprimirTiqueInterno, after the print permission check.
    ''' Annulled tickets are rejected first.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click

        If oSeguridad.IMPRIMIR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then

            If IsNothing(dg.CurrentRow) Then
                MessageBox.Show("Seleccione el registro que desea imprimir.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim Registro As Integer = dg.CurrentRow.Cells("dgcRegistro").Value

            If oTIQUES_BASCULA_INTERNOS.SELECT_ANULADO(Registro) Then

                oMessageBox.MostrarError("No puede realizar la operación porque está anulado.", "BASCULA > IMPRIMIR")
                Exit Sub

            End If

            ' Only the REGISTRO is handed to the printer object, not the grid row.
            oImprimirTiqueInterno.Imprimir(Registro)

        End If
    End Sub
    ''' <summary>
    ''' Recomputes the status-bar counters from every row in dtREGISTROS: the row count and the sum
    ''' of PESO_NETO.
    ''' </summary>
    Private Sub TOTALIZA()

        Dim ITotal_Peso_Neto As Decimal = 0

        ' The loop goes over the table's rows, not the sorted view. Each PESO_NETO is read as an
        ' Object and added to a Decimal.
        For Each row As DataRow In dtREGISTROS.Rows
            ITotal_Peso_Neto += row.Item("PESO_NETO")
        Next

        RegistrosToolStripStatusLabel.Text = "REGISTROS: " & dtREGISTROS.Rows.Count.ToString
        ' The pattern always shows two decimals and groups thousands. With a comma as the group
        ' separator, 1234567.5 shows as 1,234,567.50. The separator and decimal characters follow
        ' the current culture.
        TotalPesoNeto2ToolStripStatusLabel2.Text = "TOTAL PESO: " & Format(ITotal_Peso_Neto, "###,###,##0.00")

    End Sub

    ''' <summary>
    ''' Sets only the delivery note number on the current ticket. It needs the modify permission,
    ''' and unlike the other edits it does not check whether the ticket is annulled.
    ''' </summary>
    Private Sub NúmeroDeRemitoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NúmeroDeRemitoToolStripMenuItem.Click

        If Not oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then Exit Sub

        If dg.CurrentRow Is Nothing Then
            oMessageBox.MostrarError("No ha seleccionado los registros.", "MOVIMIENTOS > TIQUES DE BASCULA > Establecer número de remito.")
            Exit Sub
        End If

        Dim REGISTRO As Integer = dg.CurrentRow.Cells("dgcRegistro").Value

        ' The remito dialog's default instance is used. Its text is read before the Dispose at the
        ' end of the block.
        With frmMovimientos_tiques_actualizar_numero_remito
            .ShowDialog()
            If Not .CANCELADO Then

                Using SQL_CONNECTION As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER)
                    SQL_CONNECTION.Open()
                    Dim myTransacction As SqlClient.SqlTransaction
                    myTransacction = SQL_CONNECTION.BeginTransaction()
                    ' The new number is passed as the dialog's raw text, without any parsing.
                    oTIQUES_BASCULA_INTERNOS.UPDATE_NUMERO_REMITO(myTransacction, REGISTRO, .txtNumero_remito.Text)
                    myTransacction.Commit()
                End Using

                ' The grid row is replaced with the re-read record, using the same remove,
                ' AcceptChanges and ImportRow sequence as the other edits.
                bsRegistros.Remove(dg.CurrentRow.DataBoundItem)
                dtREGISTROS.AcceptChanges()

                Dim dt As New DataTable
                Dim sql As String = oTIQUES_BASCULA_INTERNOS.SQL & " WHERE TIQUES_BASCULA_INTERNOS.REGISTRO_CUIT = @REGISTRO_CUIT AND TIQUES_BASCULA_INTERNOS.REGISTRO = @REGISTRO"
                Using dt_adapter As New SqlClient.SqlDataAdapter(sql, mDB.CADENA_CONEXION_SQLSERVER)
                    dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO_CUIT", mDB.REGISTRO_CUIT)
                    dt_adapter.SelectCommand.Parameters.AddWithValue("@REGISTRO", REGISTRO)
                    dt_adapter.Fill(dt)
                    ' Like the other refetches, this expects the query to return the ticket that
                    ' was just updated as its first row.
                    dtREGISTROS.ImportRow(dt.Rows(0))
                    bsRegistros.Position = bsRegistros.Find("REGISTRO", REGISTRO)
                End Using

                MessageBox.Show("El registros han sido actualizado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            .Dispose()

        End With

    End Sub
End Class
