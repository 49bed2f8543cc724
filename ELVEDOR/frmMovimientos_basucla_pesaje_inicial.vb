Imports TelvoRo
Imports AlnoNor
Imports Fenix_Mensajes_Pantalla_GT
Imports ZenlaNix

''' <summary>
''' Lists open initial weighings (rows whose TIPO_TIQUE_FINAL is null) for the current
''' REGISTRO_CUIT. From here the user can add an entry, edit it, annul it or revert the annulment,
''' print it, or close it with a final weighing that writes an internal ticket or a purchase ticket.
''' dtRegistros is shown through bsRegistros. After each write, the affected row is removed and
''' either re-read from the database and imported, or left out once a final ticket is made.
''' </summary>
Public Class frmMovimientos_basucla_pesaje_inicial

    ''' <summary>
    ''' This is the single table behind the grid. Every filter clears its rows and refills this same
    ''' instance, so the binding set up in the constructor never has to be redone.
    ''' </summary>
    Dim dtRegistros As New DataTable
    ''' <summary>
    ''' Sorted by REGISTRO, so rows added later with ImportRow land in order, and Find("REGISTRO",
    ''' n) can locate a record by its key.
    ''' </summary>
    Dim bsRegistros As New BindingSource


#Region "CONTENEDOR EVENTOS PRINCIPALES"

    Public Sub New()

        InitializeComponent()

        ' The dgcf_alta, dgcf_modi and dgcUsuario columns are visible only when the user belongs
        ' to the SUPERVISORES group.
        If oSEGURIDAD_USUARIOS_GRUPOS.EXISTE(mDB.USUARIO, "SUPERVISORES") Then
            dgcf_alta.Visible = True
            dgcf_modi.Visible = True
            dgcUsuario.Visible = True
        Else
            dgcf_alta.Visible = False
            dgcf_modi.Visible = False
            dgcUsuario.Visible = False
        End If

        Dim strSQL As String

        'DATA
        strSQL = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIQUES_BASCULA_INICIAL.FECHA = '" & Format(Date.Today, "yyyyMMdd") & "' AND TIPO_TIQUE_FINAL IS NULL " & " ORDER BY TIQUES_BASCULA_INICIAL.FECHA, TIQUES_BASCULA_INICIAL.REGISTRO"

        ' This is the first load: today's entries still without a final ticket type. The adapter
        ' is given a connection string, so Fill opens and closes its own connection.
        Using oDA As New SqlClient.SqlDataAdapter(strSQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oDA.Fill(dtRegistros)
            bsRegistros.DataSource = dtRegistros
            bsRegistros.Sort = "REGISTRO"
            ' With AutoGenerateColumns off, the grid keeps its declared columns instead of adding
            ' one per result column.
            dg.AutoGenerateColumns = False
            dg.DataSource = bsRegistros

        End Using

        ' Header clicks cannot re-sort, so the shown order follows bsRegistros.Sort and the row
        ' that Find selects is the one the user sees highlighted.
        For Each oColumna As DataGridViewColumn In dg.Columns
            oColumna.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    ''' <summary>
    ''' Escape closes the screen the same way as the Salir button.
    ''' </summary>
    Private Sub frmMovimientos_tiques_internos_entrada_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            SalirToolStripButton_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Runs after the constructor and repeats today's query. Rows.Clear avoids a second copy of
    ''' every row, and this is where the status images are first painted, since the constructor does
    ''' not call ImagenesDataGridView.
    ''' </summary>
    Private Sub frmMovimientos_tiques_internos_entrada_bascula_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim strSQL As String

        Me.WindowState = FormWindowState.Maximized

        Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConn.Open()

            'DATA
            strSQL = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIQUES_BASCULA_INICIAL.FECHA = '" & Format(Date.Today, "yyyyMMdd") & "' AND TIPO_TIQUE_FINAL IS NULL " & " ORDER BY TIQUES_BASCULA_INICIAL.FECHA, TIQUES_BASCULA_INICIAL.REGISTRO"

            Using oDA As New SqlClient.SqlDataAdapter(strSQL, oConn)

                dtRegistros.Rows.Clear()
                oDA.Fill(dtRegistros)

                ImagenesDataGridView()

            End Using

        End Using

    End Sub

#End Region

#Region "BUSCAR"

    ''' <summary>
    ''' Each quick filter clears and refills dtRegistros; they differ only in the FECHA range. All
    ''' of them keep TIPO_TIQUE_FINAL IS NULL and order by FECHA and REGISTRO, though the view sorts
    ''' by REGISTRO.
    ''' </summary>
    Private Sub FiltroHoyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FiltroHoyToolStripMenuItem.Click

        Dim strSQL As String

        Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConn.Open()

            'DATA
            strSQL = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIQUES_BASCULA_INICIAL.FECHA = '" & Format(Date.Today, "yyyyMMdd") & "' AND TIPO_TIQUE_FINAL IS NULL " & " ORDER BY TIQUES_BASCULA_INICIAL.FECHA, TIQUES_BASCULA_INICIAL.REGISTRO"

            Using oDA As New SqlClient.SqlDataAdapter(strSQL, oConn)

                dtRegistros.Rows.Clear()
                oDA.Fill(dtRegistros)
                ImagenesDataGridView()

                ' The count is read after the refill, so zero rows brings up a notice while the
                ' empty grid stays as the result.
                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Day minus DayOfWeek steps back to Sunday, and DateSerial rolls out-of-range days into the
    ''' neighbouring month. On a Wednesday the 2nd (DayOfWeek 3), day -1 becomes the 30th of a
    ''' 31-day previous month, and +7 gives day 6. Both ends are included by &gt;= and &lt;=, so the
    ''' range runs from that Sunday through the following Sunday.
    ''' </summary>
    Private Sub FiltroEstaSemanaToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FiltroEstaSemanaToolStripMenuItem.Click

        Dim strSQL As String

        dtRegistros.Rows.Clear()

        Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConn.Open()

            'DATA
            strSQL = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIQUES_BASCULA_INICIAL.FECHA >= '" & Format(DateSerial(Date.Today.Year, Date.Today.Month, Date.Today.Day - Date.Today.DayOfWeek), "yyyyMMdd") & "' AND TIQUES_BASCULA_INICIAL.FECHA <= '" & Format(DateSerial(Date.Today.Year, Date.Today.Month, Date.Today.Day - Date.Today.DayOfWeek + 7), "yyyyMMdd") & "' AND TIPO_TIQUE_FINAL IS NULL " & " ORDER BY TIQUES_BASCULA_INICIAL.FECHA, TIQUES_BASCULA_INICIAL.REGISTRO"

            Using oDA As New SqlClient.SqlDataAdapter(strSQL, oConn)

                dtRegistros.Rows.Clear()
                oDA.Fill(dtRegistros)
                ImagenesDataGridView()

                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Day 0 of the next month is the last day of this one. In month 2 of a leap year,
    ''' DateSerial(year, 3, 0) is the 29th; in month 12, Month + 1 = 13 rolls into the next year,
    ''' and day 0 is the 31st.
    ''' </summary>
    Private Sub FiltroEsteMesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FiltroEsteMesToolStripMenuItem.Click

        Dim strSQL As String

        dtRegistros.Rows.Clear()

        Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConn.Open()

            'DATA
            strSQL = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIQUES_BASCULA_INICIAL.FECHA >= '" & Format(DateSerial(Date.Today.Year, Date.Today.Month, 1), "yyyyMMdd") & "' AND TIQUES_BASCULA_INICIAL.FECHA <= '" & Format(DateSerial(Date.Today.Year, Date.Today.Month + 1, 0), "yyyyMMdd") & "' AND TIPO_TIQUE_FINAL IS NULL " & " ORDER BY TIQUES_BASCULA_INICIAL.FECHA, TIQUES_BASCULA_INICIAL.REGISTRO"

            Using oDA As New SqlClient.SqlDataAdapter(strSQL, oConn)

                dtRegistros.Rows.Clear()
                oDA.Fill(dtRegistros)
                ImagenesDataGridView()

                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Covers the first to the last day of the current calendar year.
    ''' </summary>
    Private Sub FiltroEsteAñoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles FiltroEsteAñoToolStripMenuItem.Click

        Dim strSQL As String

        dtRegistros.Rows.Clear()

        Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

            oConn.Open()

            'DATA
            strSQL = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIQUES_BASCULA_INICIAL.FECHA >= '" & Format(DateSerial(Date.Today.Year, 1, 1), "yyyyMMdd") & "' AND TIQUES_BASCULA_INICIAL.FECHA <= '" & Format(DateSerial(Date.Today.Year, 12, 31), "yyyyMMdd") & "' AND TIPO_TIQUE_FINAL IS NULL " & " ORDER BY TIQUES_BASCULA_INICIAL.FECHA, TIQUES_BASCULA_INICIAL.REGISTRO"

            Using oDA As New SqlClient.SqlDataAdapter(strSQL, oConn)

                dtRegistros.Rows.Clear()
                oDA.Fill(dtRegistros)
                ImagenesDataGridView()

                If dg.Rows.Count = 0 Then
                    MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Opens the search dialog and, if it was accepted, runs the base query plus its SQL_WHERE.
    ''' That clause is never empty, so the " AND " in front of it always has something to join.
    ''' </summary>
    Private Sub BuscarParametrizadoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BuscarParametrizadoToolStripMenuItem.Click

        With frmBuscar_tiques_bascula_inicial1

            .ShowDialog()

            ' Only an accepted search touches the grid; cancelling keeps the rows already shown.
            If Not .CANCELADO Then

                Dim strSQL As String

                dtRegistros.Rows.Clear()

                '
                ' PRESENTO LOS DATOS
                strSQL = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIPO_TIQUE_FINAL IS NULL " & " AND " & .SQL_WHERE

                ' All three LIKE parameters are added whether or not SQL_WHERE uses them. They are
                ' read from the dialog's text boxes before the dialog is disposed below.
                Using oDA As New SqlClient.SqlDataAdapter(strSQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))
                    ' Wrapping in % matches the typed text anywhere in the column: typing ABC
                    ' gives %ABC%, which matches "XABC12".
                    oDA.SelectCommand.Parameters.AddWithValue("@CONDUCTOR", "%" & .txtConductor.Text & "%")
                    oDA.SelectCommand.Parameters.AddWithValue("@DOMINIO", "%" & .txtDominio.Text & "%")
                    oDA.SelectCommand.Parameters.AddWithValue("@DOMINIO_ACOPLADO", "%" & .txtDominio_acoplado.Text & "%")

                    dtRegistros.Rows.Clear()
                    ' This query has no ORDER BY, but bsRegistros.Sort still shows the rows by
                    ' REGISTRO.
                    oDA.Fill(dtRegistros)
                    ImagenesDataGridView()

                    If dg.Rows.Count = 0 Then
                        MessageBox.Show("No se encontraron registros.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                End Using

            End If

            '
            .Dispose()

        End With

    End Sub

#End Region

#Region "VARIOS"

    Private Sub SalirToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles SalirToolStripButton.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' dgcImagen does not come from the data, so every refill or ImportRow must be followed by this
    ''' call. A row gets the "Anulado" image when CBool of its dgcAnulado cell is True, and the
    ''' "Nada" image otherwise, both looked up by key in ImageList1.
    ''' </summary>
    Private Sub ImagenesDataGridView()

        For Each row As DataGridViewRow In dg.Rows

            If CBool(row.Cells("dgcAnulado").Value) Then
                row.Cells("dgcImagen").Value = ImageList1.Images("Anulado")
            Else
                row.Cells("dgcImagen").Value = ImageList1.Images("Nada")
            End If

        Next

    End Sub

    ''' <summary>
    ''' Annuls the selected entry, or, when it is already annulled, offers to revert it through
    ''' RevertirAnular. Either way the MODIFICAR right on ENTRADA DE MATERIA PRIMA is required.
    ''' </summary>
    Private Sub AnularTiqueBrutoToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles AnularTiqueBrutoToolStripButton1.Click

        Dim intREGISTRO As Integer

        If oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA") Then

            With dg

                If .CurrentRow Is Nothing Then
                    oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > ENTRADA > Anular", "", Nothing)
                    Exit Sub
                End If

                ' Only the key is taken from the grid. The checks below ask the database, so they
                ' see the record's current state even if the grid row is old.
                intREGISTRO = .CurrentRow.Cells("dgcRegistro").Value

            End With

            '
            ' VERIFICO SI PUEDE
            If oTIQUES_BASCULA_INTERNOS.EXISTE_REGISTRO_TIQUE_BASCULA_INICIAL(intREGISTRO) Then
                ' An entry already referenced by an internal ticket cannot be annulled; the hint
                ' tells the user to delete that ticket first.
                oMessageBox.MostrarError("No puede anular porque el tique ya se emitió el tique de báscula.", "MOVIMIENTOS > ENTRADA > Anular", "Podrá anular eliminando el tique de báscula.", Nothing)
                Exit Sub
            End If

            '
            ' ANULADO?
            If oTIQUES_BASCULA_INICIAL.SELECT_ANULADO(intREGISTRO) Then

                ' Only No cancels. No is the default button, so pressing Enter keeps the
                ' annulment.
                If MessageBox.Show("El tique ya había sido anulada." & vbNewLine & vbNewLine & "Desea revertir la anulación?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.No Then

                    ' REVERTIR

                    RevertirAnular()

                End If

            Else

                Dim strOBSERVACIONES As String = ""
                Dim blnNO_SALIR As Boolean
                Dim strSQL As String

                ' The dialog supplies the reason. Its text is copied before Dispose, and
                ' blnNO_SALIR carries a cancel past the End With so nothing is written.
                With frmMovimientos_tiques_interno_anular

                    .ShowDialog()

                    If Not .CANCELADO Then

                        strOBSERVACIONES = .txtObservaciones.Text

                        blnNO_SALIR = False

                    Else

                        blnNO_SALIR = True

                    End If

                    '
                    .Dispose()

                    '
                End With

                If Not blnNO_SALIR Then

                    ' A second confirmation, again with No as the default; its reason text was
                    ' already taken from the dialog above.
                    If MessageBox.Show("Está seguro que desea anular el registro?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.No Then

                        '
                        ' ACTUALIZO
                        Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                            oConn.Open()

                            ' UPDATE_ANULAR runs inside this transaction and is committed before
                            ' the grid is touched, so the grid changes only after the database
                            ' has.
                            Dim oTRANS As SqlClient.SqlTransaction = oConn.BeginTransaction

                            oTIQUES_BASCULA_INICIAL.UPDATE_ANULAR(oTRANS, intREGISTRO, strOBSERVACIONES)
                            oTRANS.Commit()

                        End Using

                        ' Removing through the view marks the DataRow Deleted, and AcceptChanges
                        ' then drops it from dtRegistros for good, so no ghost row remains.
                        bsRegistros.Remove(dg.CurrentRow.DataBoundItem)
                        dtRegistros.AcceptChanges()

                        ' The record is re-read by REGISTRO alone, without the date or
                        ' TIPO_TIQUE_FINAL filters, so the annulled entry returns to the grid with
                        ' its new ANULADO value.
                        strSQL = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & intREGISTRO

                        Using oDA As New SqlClient.SqlDataAdapter(strSQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                            Dim oDT As New DataTable

                            oDA.Fill(oDT)
                            ' Rows(0) requires the record to exist. ImportRow copies it in, the
                            ' icons are repainted, and Find on the sorted view moves the cursor
                            ' back onto it.
                            dtRegistros.ImportRow(oDT.Rows(0))
                            ImagenesDataGridView()
                            bsRegistros.Position = bsRegistros.Find("REGISTRO", intREGISTRO)

                        End Using

                        MessageBox.Show("El registro ha sido anulado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Reached from the annul button once the record is known to be annulled. It reads the selected
    ''' row again, asks for a reason in its own dialog, runs UPDATE_REVERTIR_ANULAR in a
    ''' transaction, and then swaps the grid row for a fresh copy the same way annulling does.
    ''' </summary>
    Private Sub RevertirAnular()

        Dim intREGISTRO As Integer

        With dg

            If .CurrentRow Is Nothing Then
                oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > TIQUES INTERNOS > ENTRADA > Revertir anular", "", Nothing)
                Exit Sub
            End If

            intREGISTRO = .CurrentRow.Cells("dgcRegistro").Value

        End With

        Dim strOBSERVACIONES As String = ""
        Dim blnNO_SALIR As Boolean
        Dim strSQL As String

        ' The reason comes from frmMovimientos_tiques_bascula_anular, a different dialog from the
        ' one annulling uses, and it is copied before Dispose.
        With frmMovimientos_tiques_bascula_anular

            .ShowDialog()

            If Not .CANCELADO Then

                strOBSERVACIONES = .txtObservaciones.Text

                blnNO_SALIR = False

            Else

                blnNO_SALIR = True

            End If

            '
            .Dispose()

            '
        End With

        If Not blnNO_SALIR Then

            ' Only No stops the revert, and No is the default button.
            If MessageBox.Show("Está seguro que desea revertir la anulación del registro?", "ATENCION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.No Then

                '
                ' ACTUALIZO
                Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                    oConn.Open()

                    Dim oTRANS As SqlClient.SqlTransaction = oConn.BeginTransaction

                    oTIQUES_BASCULA_INICIAL.UPDATE_REVERTIR_ANULAR(oTRANS, intREGISTRO, strOBSERVACIONES)
                    oTRANS.Commit()

                End Using

                ' The same remove, AcceptChanges and re-read sequence as annulling, so the entry
                ' shows its restored status and is selected again.
                bsRegistros.Remove(dg.CurrentRow.DataBoundItem)
                dtRegistros.AcceptChanges()

                strSQL = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIQUES_BASCULA_INICIAL.REGISTRO = " & intREGISTRO

                Using oDA As New SqlClient.SqlDataAdapter(strSQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                    Dim oDT As New DataTable

                    oDA.Fill(oDT)

                    dtRegistros.ImportRow(oDT.Rows(0))
                    ImagenesDataGridView()
                    bsRegistros.Position = bsRegistros.Find("REGISTRO", intREGISTRO)

                End Using

                MessageBox.Show("La anulación ha sido revertida.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Shortcut keys on the grid: Enter runs the purchase final weighing, Insert starts a new first
    ''' weighing, and F2 edits the selected entry.
    ''' </summary>
    Private Sub dg_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles dg.KeyDown

        If e.KeyCode = Keys.Enter Then

            PesajeFinalTiqueBasculaCompraToolStripButton1_Click(sender, e)
            ' Marking the key handled stops the grid's own Enter behaviour, which would otherwise
            ' move the selection down one row.
            e.Handled = True

        ElseIf e.KeyCode = Keys.Insert Then

            PrimerPesajeToolStripButton3_Click(sender, e)

        ElseIf e.KeyCode = Keys.F2 Then

            ModificarTiqueBrutoToolStripButton1_Click(sender, e)

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Edits an entry that is neither annulled nor referenced by an internal ticket. The dialog
    ''' supplies every field, the UPDATE runs in a transaction, and the grid row is then replaced
    ''' with the stored one.
    ''' </summary>
    Private Sub ModificarTiqueBrutoToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles ModificarTiqueBrutoToolStripButton1.Click

        Dim intREGISTRO As Integer

        If oSeguridad.MODIFICAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA") Then

            With dg

                If .CurrentRow Is Nothing Then
                    oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > ENTRADA > Modificar", "", Nothing)
                    Exit Sub
                End If

                intREGISTRO = .CurrentRow.Cells("dgcRegistro").Value

            End With

            '
            ' ANULADO?
            If oTIQUES_BASCULA_INICIAL.SELECT_ANULADO(intREGISTRO) Then

                ' Annulled entries cannot be edited until the annulment is reverted.
                oMessageBox.MostrarError("No puede modificar los registros anulados.", "MOVIMIENTOS > ENTRADA > Modificar", "", Nothing)
                Exit Sub

            End If

            '
            ' MODIFICO
            ' VERIFICO SI PUEDE
            If oTIQUES_BASCULA_INTERNOS.EXISTE_REGISTRO_TIQUE_BASCULA_INICIAL(intREGISTRO) Then
                ' Once an internal ticket references the entry, its data is locked; the hint says
                ' to delete that ticket first.
                oMessageBox.MostrarError("No puede modificar porque su tique de salida está generado.", "MOVIMIENTOS > ENTRADA > Modificar", "Si aún desea modificar el registro, antes deberá eliminar el tique de báscula.", Nothing)
                Exit Sub
            End If

            Dim dtFECHA_TIQUE As DateTime
            Dim shoNUMERO_BASCULA As Short
            Dim strCODIGO_MATERIA_PRIMA As String = ""
            Dim decPESO As Decimal
            Dim dtFECHA As DateTime
            Dim strCONDUCTOR As String = ""
            Dim strDOMINIO As String = ""
            Dim strDOMINIO_ACOPLADO As String = ""
            Dim strNUMERO_REMITO As String = ""
            Dim strOBSERVACIONES As String = ""

            Dim blnNO_SALIR As Boolean

            With frmMovimientos_tique_interno_inicial_modificar

                ' PARAMETRO_REGISTRO is set before ShowDialog so the dialog receives the entry to
                ' edit.
                .PARAMETRO_REGISTRO = intREGISTRO
                .ShowDialog()

                If Not .CANCELADO Then

                    blnNO_SALIR = False

                    ' CDate and CDec follow the current culture, so the dialog's date and weight
                    ' texts must be in that culture's format; all values are taken before Dispose.
                    dtFECHA_TIQUE = CDate(.txtFecha.Text)
                    shoNUMERO_BASCULA = CShort(.txtNumero_bascula.Text)
                    strCODIGO_MATERIA_PRIMA = .txtCodigo.Text
                    decPESO = CDec(.txtPeso.Text)
                    dtFECHA = CDate(.txtFecha_inicial.Text)
                    strCONDUCTOR = .txtConductor.Text
                    strDOMINIO = .txtDominio.Text
                    strDOMINIO_ACOPLADO = .txtDominio_acoplado.Text
                    strNUMERO_REMITO = .txtNumero_remito.Text
                    strOBSERVACIONES = .txtObservaciones.Text

                Else

                    blnNO_SALIR = True

                End If

                .Dispose()

            End With

            If blnNO_SALIR Then
                Exit Sub
            End If

            ' LICENCIA_VENCIDA is checked against the ticket date; when it returns True, nothing
            ' is saved and no message is added here.
            If Not LICENCIA_VENCIDA(dtFECHA_TIQUE) Then

                '
                ' ACTUALIZO
                Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                    oConn.Open()

                    Dim oTRANS As SqlClient.SqlTransaction = oConn.BeginTransaction

                    Try

                        Call oTIQUES_BASCULA_INICIAL.UPDATE(oTRANS, intREGISTRO, dtFECHA_TIQUE, shoNUMERO_BASCULA, strCODIGO_MATERIA_PRIMA, decPESO, dtFECHA, strCONDUCTOR, strDOMINIO, strDOMINIO_ACOPLADO, strNUMERO_REMITO, strOBSERVACIONES)
                        oTRANS.Commit()

                    Catch ex As Exception

                        ' On failure the transaction is rolled back, the exception is shown, and
                        ' the method returns before the grid is changed.
                        oTRANS.Rollback()
                        oMessageBox.MostrarExepcion("Error al actualizar el registro.", "MOVIMIENTOS > ENTRADA" & vbNewLine & "COMANDO: Modificar", ex, Nothing)
                        Exit Sub

                    End Try

                End Using

                ' The grid row is swapped for a fresh copy of the record, read by REGISTRO alone
                ' so it reappears even if its new date lies outside the current filter.
                bsRegistros.Remove(dg.CurrentRow.DataBoundItem)
                dtRegistros.AcceptChanges()

                Dim strSQL As String = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIQUES_BASCULA_INICIAL.REGISTRO = " & intREGISTRO

                Using oDA As New SqlClient.SqlDataAdapter(strSQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                    Dim oDT As New DataTable

                    oDA.Fill(oDT)

                    dtRegistros.ImportRow(oDT.Rows(0))

                    ' The position is set before the icons are repainted; ImagenesDataGridView
                    ' walks every row, so the order of these two steps does not change the result.
                    bsRegistros.Position = bsRegistros.Find("REGISTRO", intREGISTRO)

                    ImagenesDataGridView()

                End Using

                MessageBox.Show("El registro ha sido grabado.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        End If

    End Sub

    Private Sub SalirToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)

        Me.Close()

    End Sub

    ''' <summary>
    ''' Prints the selected entry when the user has the IMPRIMIR right on ENTRADA DE MATERIA PRIMA.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles ImprimirToolStripButton.Click

        With dg

            If oSeguridad.IMPRIMIR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA") Then

                Dim intREGISTRO As Integer

                If IsNothing(.CurrentRow) Then

                    MessageBox.Show("Seleccione el registro que desea imprimir.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Else

                    intREGISTRO = .CurrentRow.Cells("dgcRegistro").Value

                    ' The annulled status is read from the database, and annulled entries are
                    ' never sent to the printer.
                    If oTIQUES_BASCULA_INICIAL.SELECT_ANULADO(intREGISTRO) Then
                        oMessageBox.MostrarError("No puede imprimir un registro anulado.", "SISTEMA DE BASCULA > ENTRADA", "", Nothing)
                        Exit Sub
                    End If

                    ' Printing goes by REGISTRO, so the printed data comes from the stored record
                    ' rather than from the grid cells.
                    oImprimirTique.Imprimir(intREGISTRO)

                End If

            End If

        End With

    End Sub

#Region "PESAJE"

    ''' <summary>
    ''' Adds a new initial weighing. The scale and date are resolved first, then the weighing data
    ''' is collected, and only then is the row inserted in a transaction and read back into the
    ''' grid.
    ''' </summary>
    Private Sub PrimerPesajeToolStripButton3_Click(sender As System.Object, e As System.EventArgs) Handles PrimerPesajeToolStripButton3.Click

        If oSeguridad.AGREGAR(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA") Then

            Dim blnNO_SALIR As Boolean
            Dim intREGISTRO As Integer

            ' The scale is either chosen per ticket in frmBuscar_bascula or taken from the station
            ' configuration. Either way it goes into NUMERO_BASCULA, which the INSERT below
            ' receives.
            If oConfiguracionLocalBascula.PEDIR_NUMERO_BASCULA Then

                With frmBuscar_bascula

                    .ShowDialog()

                    If Not .CANCELADO Then
                        NUMERO_BASCULA = .PARAMETRO_NUMERO_BASCULA
                        blnNO_SALIR = False
                    Else
                        blnNO_SALIR = True
                    End If

                    '
                    .Dispose()

                End With

                If blnNO_SALIR Then
                    Exit Sub
                End If

            Else

                NUMERO_BASCULA = oConfiguracionLocalBascula.NUMERO_BASCULA

            End If

            ' With PEDIR_FECHA_TIQUE, the date dialog only has to be accepted here; the date
            ' itself is read from FECHA_TRABAJO once the weighing dialog closes.
            If oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE Then

                With frmMovimientos_tiques_bascula_fecha

                    .ShowDialog()

                    If Not .CANCELADO Then
                        blnNO_SALIR = False
                    Else
                        blnNO_SALIR = True
                    End If

                    '
                    .Dispose()

                End With

                If blnNO_SALIR Then
                    Exit Sub
                End If

            End If

            Dim dtFECHA As DateTime
            Dim strCODIGO_MATERIA_PRIMA As String = ""
            Dim decPESO As Decimal
            Dim dtFECHA_CARGA As DateTime
            Dim strCONDUCTOR As String = ""
            Dim strDOMINIO As String = ""
            Dim strDOMINIO_ACOPLADO As String = ""
            Dim strOBSERVACIONES As String = ""
            Dim strNUMERO_REMITO As String = ""

            '
            'PEDIR
            With frmMovimientos_tiques_internos_primer_pesaje

                .ShowDialog()

                If Not .CANCELADO Then

                    blnNO_SALIR = False

                    ' Without the date prompt, the ticket is dated today, with no time part.
                    If Not oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE Then
                        dtFECHA = Date.Today
                    Else
                        dtFECHA = FECHA_TRABAJO
                    End If

                    strCODIGO_MATERIA_PRIMA = .txtCodigo.Text
                    decPESO = CDec(.txtPeso.Text)
                    ' The load time is the moment of confirmation, with time of day, kept apart
                    ' from the ticket date.
                    dtFECHA_CARGA = DateTime.Now
                    strCONDUCTOR = .txtConductor.Text
                    strDOMINIO = .txtDominio.Text
                    strDOMINIO_ACOPLADO = .txtDominio_acoplado.Text
                    strOBSERVACIONES = .txtObservaciones.Text
                    strNUMERO_REMITO = .txtNumero_remito.Text

                Else

                    blnNO_SALIR = True

                End If

                '
                .Dispose()

            End With

            If blnNO_SALIR Then
                Exit Sub
            End If

            '
            ' VERIFICO
            If LICENCIA_VENCIDA(dtFECHA) Then
                ' An expired licence for the ticket date ends the method before anything is
                ' written.
                Exit Sub
            End If

            '
            ' AGREGO
            Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                oConn.Open()

                Dim oTRANS As SqlClient.SqlTransaction = oConn.BeginTransaction

                Try

                    ' INSERT returns the new REGISTRO, which is used below to fetch the stored
                    ' row.
                    intREGISTRO = oTIQUES_BASCULA_INICIAL.INSERT(oTRANS, dtFECHA, NUMERO_BASCULA, strCODIGO_MATERIA_PRIMA, decPESO, dtFECHA_CARGA, strCONDUCTOR, strDOMINIO, strDOMINIO_ACOPLADO, strNUMERO_REMITO, strOBSERVACIONES)

                    oTRANS.Commit()

                Catch ex As Exception
                    ' The error is shown before Rollback, and the method leaves without changing
                    ' the grid.
                    oMessageBox.MostrarExepcion("Error al grabar la entrada.", "MOVIMIENTOS > ENTRADA", ex, Nothing)
                    oTRANS.Rollback()
                    Exit Sub

                End Try

            End Using

            ' The new record is read back by REGISTRO and imported. bsRegistros sorts it into
            ' place, Find selects it, and the icons are painted last so the new row gets one too.
            Dim strSQL As String = oTIQUES_BASCULA_INICIAL.SQL & " WHERE TIQUES_BASCULA_INICIAL.REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND TIQUES_BASCULA_INICIAL.REGISTRO = " & intREGISTRO

            Using oDA As New SqlClient.SqlDataAdapter(strSQL, mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                Dim oDT As New DataTable

                oDA.Fill(oDT)

                dtRegistros.ImportRow(oDT.Rows(0))

                bsRegistros.Position = bsRegistros.Find("REGISTRO", intREGISTRO)

                ImagenesDataGridView()

            End Using

        End If

    End Sub

    ''' <summary>
    ''' Closes an entry with an internal ticket: the final-weighing dialog supplies the exit weight
    ''' and routing, the entry's own data is re-read from the database, and the internal ticket is
    ''' inserted, committed and printed.
    ''' </summary>
    Private Sub PesajeFinalTiqueBasculaInternoToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles PesajeFinalTiqueBasculaInternoToolStripButton1.Click

        Dim intREGISTRO_ENTRADA As Integer

        With dg

            If .CurrentRow Is Nothing Then
                oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > ENTRADA > Nuevo", "", Nothing)
                Exit Sub
            End If

            intREGISTRO_ENTRADA = .CurrentRow.Cells("dgcRegistro").Value

        End With

        '
        ' ANULADO?
        If oTIQUES_BASCULA_INICIAL.SELECT_ANULADO(intREGISTRO_ENTRADA) Then

            ' An annulled entry cannot be closed with a final weighing.
            oMessageBox.MostrarError("El tique está anulado.", "MOVIMIENTOS > ENTRADA > Nuevo", "", Nothing)
            Exit Sub

        End If

        '
        ' PEDIR
        With frmMovimientos_tiques_internos_pesaje_final

            ' The dialog receives the entry's REGISTRO before it opens.
            .PARAMETRO_REGISTRO_ENTRADA = intREGISTRO_ENTRADA

            .ShowDialog()

            If Not .CANCELADO Then

                '
                ' DATOS DEL TIQUE INICIAL
                Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                    oConn.Open()

                    Dim shoNUMERO_BASCULA As Short
                    Dim strCODIGO_MATERIA_PRIMA As String
                    Dim decPESO_ENTRADA As Decimal
                    Dim dtFECHA_INICIAL As DateTime
                    Dim strCONDUCTOR As String
                    Dim strDOMINIO As String
                    Dim strDOMINIO_ACOPLADO As String

                    ' Scale, material, entry weight, FECHA_INICIAL, driver and plates come from
                    ' the stored entry, not the grid. The single Read expects the record to exist
                    ' for the current REGISTRO_CUIT.
                    Using oCOMM As New SqlClient.SqlCommand("SELECT * FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & intREGISTRO_ENTRADA, oConn)

                        Dim oREADER As SqlClient.SqlDataReader = oCOMM.ExecuteReader

                        oREADER.Read()

                        shoNUMERO_BASCULA = oREADER.Item("NUMERO_BASCULA")
                        strCODIGO_MATERIA_PRIMA = oREADER.Item("CODIGO_MATERIA_PRIMA").ToString
                        decPESO_ENTRADA = oREADER.Item("PESO")
                        dtFECHA_INICIAL = oREADER.Item("FECHA_INICIAL")
                        strCONDUCTOR = oREADER.Item("CONDUCTOR").ToString
                        strDOMINIO = oREADER.Item("DOMINIO").ToString
                        strDOMINIO_ACOPLADO = oREADER.Item("DOMINIO_ACOPLADO").ToString

                        oREADER.Close()

                    End Using

                    '
                    ' PARAMETROS
                    Dim intNUMERO_TIQUE As Integer = oTIQUES_BASCULA_INTERNOS.ULTIMO_TIQUE(shoNUMERO_BASCULA) + 1
                    Dim strNUMERO_REMITO As String = .txtNumero_remito.Text
                    ' Ticket numbers run per scale in the internal-ticket table: the last number
                    ' for this entry's scale plus one.
                    Dim decPESO_SALIDA As Decimal = CDec(.txtPeso_final.Text)

                    Dim decPORCENTAJE_DESPERDICIO As Decimal = CDec(.txtPorcentaje_desperdicio.Text)
                    ' The waste is a percentage of the weight difference, passed through
                    ' mDB.Redondeo with 0. Entry 12000, exit 4000 and 2% give 8000 * 2 / 100 =
                    ' 160, so the net is 12000 - 4000 - 160 = 7840.
                    Dim decDESPERDICIO As Decimal = mDB.Redondeo((decPESO_ENTRADA - decPESO_SALIDA) * decPORCENTAJE_DESPERDICIO / 100, 0)
                    Dim decNETO As Decimal = decPESO_ENTRADA - decPESO_SALIDA - decDESPERDICIO
                    ' When the truck leaves heavier, the net is flipped positive. Entry 4000, exit
                    ' 12000 and 2% give waste -160 and net -8000 + 160 = -7840, which is stored as
                    ' 7840.
                    If decPESO_ENTRADA < decPESO_SALIDA Then
                        decNETO *= -1
                    End If
                    Dim dtFechaCarga As DateTime = DateTime.Now
                    Dim strNUMERO_LOTE As String = .txtNumero_lote.Text
                    Dim shoNUMERO_PROCEDENCIA As Int16
                    Dim shoNUMERO_DESTINO As Int16

                    If .txtNumero_procedencia.Text <> "" Then
                        shoNUMERO_PROCEDENCIA = CShort(.txtNumero_procedencia.Text)
                    End If

                    If .txtNumero_destino.Text <> "" Then
                        shoNUMERO_DESTINO = CShort(.txtNumero_destino.Text)
                    End If

                    Dim strOBSERVACIONES_INTERNO As String = .txtObservaciones.Text

                    Dim dtFECHA As DateTime

                    ' Same date rule as the first weighing: today, or FECHA_TRABAJO when the
                    ' station asks for a ticket date.
                    If Not oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE Then
                        dtFECHA = Date.Today
                    Else
                        dtFECHA = FECHA_TRABAJO
                    End If

                    ' For a NO_DEFINIDO origin, the number becomes Integer.MinValue and the name
                    ' empty; otherwise both are read from the dialog.
                    Dim bytTIPO_PROCEDENCIA As TiposProcedenciaTiqueBasculaENUM = CByte(.txtTipo_procedencia.SelectedValue)
                    Dim intNUMERO_PROCEDENCIA As Integer
                    Dim strNOMBRE_PROCEDENCIA As String

                    If bytTIPO_PROCEDENCIA <> TiposProcedenciaTiqueBasculaENUM.NO_DEFINIDO Then
                        intNUMERO_PROCEDENCIA = CInt(.txtNumero_procedencia.Text)
                        strNOMBRE_PROCEDENCIA = .txtNombre_procedencia.Text
                    Else
                        intNUMERO_PROCEDENCIA = Integer.MinValue
                        strNOMBRE_PROCEDENCIA = ""
                    End If

                    Dim bytTIPO_DESTINO As TiposDestinoTiqueBasculaENUM = CByte(.txtTipo_destino.SelectedValue)
                    Dim intNUMERO_DESTINO As Integer
                    Dim strNOMBRE_DESTINO As String

                    ' A DEVOLUCION_A_PROVEEDOR destination gets Integer.MinValue and an empty
                    ' name; every other destination type reads number and name from the dialog.
                    If bytTIPO_DESTINO <> TiposDestinoTiqueBasculaENUM.DEVOLUCION_A_PROVEEDOR Then
                        intNUMERO_DESTINO = CInt(.txtNumero_destino.Text)
                        strNOMBRE_DESTINO = .txtNombre_destino.Text
                    Else
                        intNUMERO_DESTINO = Integer.MinValue
                        strNOMBRE_DESTINO = ""
                    End If

                    Dim strCODIGO_MATERIA_PRIMA_DESTINO As String = .txtCodigo_materia_prima_destino.Text
                    Dim intNUMERO_PROVEEDOR_STOCK As Integer  'ACA DEBO SABER SI STOCK EN CERO ES POR QUE NO ES STOCK. ME FIJO SI ESTA EN TABLA ITEMS_VENTA

                    ' For materials with stock by supplier, a blank box means 0; for all other
                    ' materials the value is Integer.MinValue.
                    If oTABLA_ITEMS_VENTA.SELECT_STOCK_POR_PROVEEDOR(strCODIGO_MATERIA_PRIMA) Then

                        If .txtNumero_proveedor_stock.Text <> "" Then
                            intNUMERO_PROVEEDOR_STOCK = CInt(.txtNumero_proveedor_stock.Text)
                        Else
                            intNUMERO_PROVEEDOR_STOCK = 0
                        End If

                    Else

                        intNUMERO_PROVEEDOR_STOCK = Integer.MinValue

                    End If

                    '
                    ' VERIFICO
                    If LICENCIA_VENCIDA(dtFECHA) Then
                        ' The licence check happens before BeginTransaction, so an expired licence
                        ' writes nothing.
                        Exit Sub
                    End If

                    '
                    Dim oTRANS As SqlClient.SqlTransaction = oConn.BeginTransaction
                    ' The last argument links the internal ticket to the entry's REGISTRO; the
                    ' FECHA_INICIAL read above is passed along with the current time.
                    Dim intTIQUE_INTERNO_REGISTRO As Integer = oTIQUES_BASCULA_INTERNOS.INSERT(oTRANS, dtFECHA, shoNUMERO_BASCULA, intNUMERO_TIQUE, strCODIGO_MATERIA_PRIMA, bytTIPO_DESTINO, intNUMERO_DESTINO, strNOMBRE_DESTINO, strCODIGO_MATERIA_PRIMA_DESTINO, decPESO_ENTRADA, decPESO_SALIDA, decPORCENTAJE_DESPERDICIO, decNETO, dtFECHA_INICIAL, DateTime.Now, strCONDUCTOR, strDOMINIO, strDOMINIO_ACOPLADO, strNUMERO_REMITO, strOBSERVACIONES_INTERNO, bytTIPO_PROCEDENCIA, intNUMERO_PROCEDENCIA, strNOMBRE_PROCEDENCIA, strNUMERO_LOTE, intNUMERO_PROVEEDOR_STOCK, intREGISTRO_ENTRADA)
                    oTRANS.Commit()

                    ' The closed entry is dropped from the grid and not read back; AcceptChanges
                    ' makes the deletion final in dtRegistros.
                    bsRegistros.Remove(dg.CurrentRow.DataBoundItem)
                    dtRegistros.AcceptChanges()

                    ImagenesDataGridView()
                    ' Prints the internal ticket just created, by the registro that INSERT
                    ' returned.
                    oImprimirTiqueInterno.Imprimir(intTIQUE_INTERNO_REGISTRO)

                End Using

            End If

            '
            .Dispose()

        End With

    End Sub

    ''' <summary>
    ''' Closes an entry with a purchase ticket. It reads the entry inside a transaction, takes
    ''' supplier, harvester and weights from the dialog, works out prices and amounts by the
    ''' material's settlement type, then inserts, commits and prints the ticket.
    ''' </summary>
    Private Sub PesajeFinalTiqueBasculaCompraToolStripButton1_Click(sender As System.Object, e As System.EventArgs) Handles PesajeFinalTiqueBasculaCompraToolStripButton1.Click

        Dim intREGISTRO As Integer

        With dg

            If .CurrentRow Is Nothing Then
                oMessageBox.MostrarError("Seleccione un registro.", "MOVIMIENTOS > ENTRADA > Nuevo", "", Nothing)
                Exit Sub
            End If

            intREGISTRO = .CurrentRow.Cells("dgcRegistro").Value

        End With

        '
        ' ANULADO?
        If oTIQUES_BASCULA_INICIAL.SELECT_ANULADO(intREGISTRO) Then
            oMessageBox.MostrarError("El tique está anulado.", "MOVIMIENTOS > ENTRADA > Nuevo", "", Nothing)
            Exit Sub
        End If

        '
        ' PESAJE FINAL
        With frmMovimientos_tique_compra_pesaje_final

            .PARAMETRO_REGISTRO_TIQUE_BASCULA_INICIAL = intREGISTRO
            .ShowDialog()

            If Not .CANCELADO Then

                Using oConn As New SqlClient.SqlConnection(mDB.CADENA_CONEXION_SQLSERVER(Integer.MinValue))

                    oConn.Open()

                    ' The transaction is opened before the entry is read, so the read and the
                    ' INSERT share one connection and transaction.
                    Dim oTRANS As SqlClient.SqlTransaction = oConn.BeginTransaction

                    '
                    ' TIQUE INICIAL
                    Dim shoNUMERO_BASCULA As Short
                    Dim strCODIGO_MATERIA_PRIMA As String
                    Dim decPESO_INICIAL As Decimal
                    Dim dtFECHA_INICIAL As DateTime
                    Dim strCONDUCTOR As String
                    Dim strDOMINIO As String
                    Dim strDOMINIO_ACOPLADO As String

                    ' The command is given oTRANS because SqlClient rejects a command on a
                    ' connection with an open local transaction unless it is enlisted in it.
                    Using oCOMM As New SqlClient.SqlCommand("SELECT * FROM TIQUES_BASCULA_INICIAL WHERE REGISTRO_CUIT = " & mDB.REGISTRO_CUIT & " AND REGISTRO = " & intREGISTRO, oTRANS.Connection, oTRANS)

                        Dim oREADER As SqlClient.SqlDataReader = oCOMM.ExecuteReader

                        oREADER.Read()

                        shoNUMERO_BASCULA = oREADER.Item("NUMERO_BASCULA")
                        strCODIGO_MATERIA_PRIMA = oREADER.Item("CODIGO_MATERIA_PRIMA").ToString
                        decPESO_INICIAL = oREADER.Item("PESO")
                        dtFECHA_INICIAL = oREADER.Item("FECHA_INICIAL")
                        strCONDUCTOR = oREADER.Item("CONDUCTOR").ToString
                        strDOMINIO = oREADER.Item("DOMINIO").ToString
                        strDOMINIO_ACOPLADO = oREADER.Item("DOMINIO_ACOPLADO").ToString

                        oREADER.Close()

                    End Using

                    '
                    ' PARAMETROS
                    Dim intNUMERO_PROVEEDOR As Integer
                    Dim strNOMBRE_PROVEEDOR As String = ""
                    Dim bytTIPO_OPERADOR As Byte
                    Dim strNUMERO_OPERADOR As String = ""
                    Dim strNOMBRE_OPERADOR As String = ""
                    Dim bytTIPO_CONTROL_FACTURACION As TiposControlFacturacionTiquesBasculaENUM

                    Dim bytTIPO_PRODUCTOR As TiposProductorMateriaPrimaENUM = CByte(.txtTipo_productor.SelectedValue)

                    ' Only a PROVEEDOR producer has a supplier number and name and is marked
                    ' CONTROLA_FACTURACION. Any other producer type gets Integer.MinValue, an
                    ' empty name and SIN_CONTROL.
                    If bytTIPO_PRODUCTOR = TiposProductorMateriaPrimaENUM.PROVEEDOR Then
                        intNUMERO_PROVEEDOR = CInt(.txtNumero_proveedor.Text)
                        strNOMBRE_PROVEEDOR = .txtNombre_proveedor.Text
                        bytTIPO_CONTROL_FACTURACION = TiposControlFacturacionTiquesBasculaENUM.CONTROLA_FACTURACION
                    Else
                        intNUMERO_PROVEEDOR = Integer.MinValue
                        strNOMBRE_PROVEEDOR = ""
                        bytTIPO_CONTROL_FACTURACION = TiposControlFacturacionTiquesBasculaENUM.SIN_CONTROL
                    End If

                    ' The blank row (no operator type, as for a producer without CUIT) is stored as NULL.
                    If .txtTipo_operador.SelectedValue IsNot DBNull.Value Then bytTIPO_OPERADOR = CByte(.txtTipo_operador.SelectedValue)
                    strNUMERO_OPERADOR = .txtNumero_operador.Text

                    ' Purchase tickets take their number from oTIQUES_BASCULA for this scale, a
                    ' separate sequence from internal tickets.
                    Dim intNUMERO_TIQUE As Integer = oTIQUES_BASCULA.ULTIMO_TIQUE(shoNUMERO_BASCULA) + 1
                    Dim strNUMERO_REMITO As String = .txtNumero_remito.Text
                    Dim decPESO_SALIDA As Decimal = CDec(.txtPeso_salida.Text)
                    Dim decPORCENTAJE_DESPERDICIO As Decimal = CDec(.txtPorcentaje_desperdicio.Text)
                    ' Entry 10000, exit 2000 and 1.5% give waste 8000 * 1.5 / 100 = 120 and a net
                    ' of 7880. Here the net keeps its sign when exit exceeds entry.
                    Dim decDESPERDICIO As Decimal = mDB.Redondeo((decPESO_INICIAL - decPESO_SALIDA) * decPORCENTAJE_DESPERDICIO / 100, 0)
                    Dim decNETO As Decimal = decPESO_INICIAL - decPESO_SALIDA - decDESPERDICIO 'NETO A FACTURAR
                    Dim dtFechaCarga As DateTime = DateTime.Now

                    Dim shoNUMERO_ALMACEN As Int16 = .NUMERO_ALMACEN
                    Dim strNUMERO_LOTE As String = .txtNumero_lote.Text
                    Dim bytTIPO_COSECHADOR As TiposCosechadorENUM = CByte(.txtTipo_cosechador.SelectedValue)
                    Dim intNUMERO_CUADRILLERO As Integer
                    Dim strNOMBRE_CUADRILLERO As String = ""

                    ' CUADRILLERO reads the number and looks up its name; TRABAJADOR_PROVEEDOR
                    ' stores Integer.MinValue and an empty name. Other values leave 0 and "".
                    Select Case bytTIPO_COSECHADOR
                        Case TiposCosechadorENUM.CUADRILLERO
                            intNUMERO_CUADRILLERO = CInt(.txtNumero_cuadrillero.Text)
                            strNOMBRE_CUADRILLERO = oTABLA_CUADRILLEROS.SELECT_NOMBRE(intNUMERO_CUADRILLERO)

                        Case TiposCosechadorENUM.TRABAJADOR_PROVEEDOR
                            intNUMERO_CUADRILLERO = Integer.MinValue
                            strNOMBRE_CUADRILLERO = ""
                    End Select

                    Dim strOBSERVACIONES As String = .txtObservaciones.Text

                    '
                    ' DATOS COMPRA
                    Dim decPRECIO_PROVEEDOR As Decimal
                    Dim dtFECHA_PRECIO_PROVEEDOR As DateTime
                    Dim bytTIPO_PRECIO As TiposPrecioMateriaPrimaENUM
                    Dim decCOSTO_CUADRILLERO As Decimal
                    Dim decMONTO_PROVEEDOR As Decimal
                    Dim dtFECHA_COSTO_CUADRILLERO As DateTime
                    Dim dtFECHA_VENCE_COSTO_CUADRILLERO As DateTime
                    Dim bytTIPO_COSTO_CUADRILLERO As TiposCostoCuadrilleroENUM
                    Dim decMONTO_CUADRILLERO As Decimal

                    ' The material's settlement type decides the pricing. NORMAL prices by
                    ' supplier or list price, while RINDE_SEGUN_VENTA stores no price and zero
                    ' amounts. MinValue in a price or cost marks that it has none.
                    Select Case oTABLA_ITEMS_VENTA.SELECT_TIPO_LIQUIDACION(strCODIGO_MATERIA_PRIMA)

                        Case TiposLiquidacionMateriaPrimaENUM.NORMAL

                            Select Case bytTIPO_PRODUCTOR
                                Case TiposProductorMateriaPrimaENUM.PROVEEDOR

                                    ' Without a price row for this supplier and material, the
                                    ' material's own purchase price and cost date are used.
                                    If Not oTABLA_ITEMS_VENTA_PROVEEDORES.EXISTE(strCODIGO_MATERIA_PRIMA, intNUMERO_PROVEEDOR) Then

                                        decPRECIO_PROVEEDOR = oTABLA_ITEMS_VENTA.SELECT_PRECIO_COMPRA(strCODIGO_MATERIA_PRIMA, Nothing)
                                        dtFECHA_PRECIO_PROVEEDOR = oTABLA_ITEMS_VENTA.SELECT_FECHA_COSTO(strCODIGO_MATERIA_PRIMA, Nothing)
                                        bytTIPO_PRECIO = TiposPrecioMateriaPrimaENUM.PRECIO_DE_COMPRA

                                        ' A crew cost is taken only when the material keeps a crew
                                        ' account and a cost row exists for material, supplier and
                                        ' crew together.
                                        If oTABLA_ITEMS_VENTA.SELECT_MANTENER_CTACTE_CUADRILLERO(strCODIGO_MATERIA_PRIMA) Then

                                            If oTABLA_ITEMS_VENTA_CUADRILLEROS.EXISTE(strCODIGO_MATERIA_PRIMA, intNUMERO_PROVEEDOR, intNUMERO_CUADRILLERO) Then

                                                decMONTO_CUADRILLERO = oTABLA_ITEMS_VENTA_CUADRILLEROS.SELECT_COSTO(strCODIGO_MATERIA_PRIMA, intNUMERO_PROVEEDOR, intNUMERO_CUADRILLERO)
                                                dtFECHA_COSTO_CUADRILLERO = oTABLA_ITEMS_VENTA_CUADRILLEROS.SELECT_FECHA_COSTO(strCODIGO_MATERIA_PRIMA, intNUMERO_PROVEEDOR, intNUMERO_CUADRILLERO)
                                                dtFECHA_VENCE_COSTO_CUADRILLERO = oTABLA_ITEMS_VENTA_CUADRILLEROS.SELECT_FECHA_VENCE_COSTO(strCODIGO_MATERIA_PRIMA, intNUMERO_PROVEEDOR, intNUMERO_CUADRILLERO)
                                                bytTIPO_COSTO_CUADRILLERO = TiposCostoCuadrilleroENUM.ITEM_CUADRILLERO

                                            Else

                                                ' No cost row exists, so the cost is marked
                                                ' CLIENTE_CUADRILLERO_NO_CARGADO, with MinValue
                                                ' markers and a zero total.
                                                decMONTO_CUADRILLERO = Decimal.MinValue
                                                dtFECHA_COSTO_CUADRILLERO = DateTime.MinValue
                                                dtFECHA_VENCE_COSTO_CUADRILLERO = DateTime.MinValue
                                                decCOSTO_CUADRILLERO = Decimal.Zero
                                                bytTIPO_COSTO_CUADRILLERO = TiposCostoCuadrilleroENUM.CLIENTE_CUADRILLERO_NO_CARGADO

                                            End If

                                        Else

                                            ' MATERIAS PRIMA NO MANTIENE CTACTE CUADRILLERO

                                            decMONTO_CUADRILLERO = Decimal.MinValue
                                            dtFECHA_COSTO_CUADRILLERO = DateTime.MinValue
                                            dtFECHA_VENCE_COSTO_CUADRILLERO = DateTime.MinValue
                                            decCOSTO_CUADRILLERO = Decimal.Zero
                                            bytTIPO_COSTO_CUADRILLERO = TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE

                                        End If

                                    Else

                                        ' EXISTE EL PROVEEDOR EN LA TABLA DE MATERIAS PRIMAS

                                        decPRECIO_PROVEEDOR = oTABLA_ITEMS_VENTA_PROVEEDORES.SELECT_PRECIO(strCODIGO_MATERIA_PRIMA, intNUMERO_PROVEEDOR)
                                        ' A supplier-specific price wins, and in this case no crew
                                        ' cost is applied.
                                        dtFECHA_PRECIO_PROVEEDOR = oTABLA_ITEMS_VENTA_PROVEEDORES.SELECT_FECHA_PRECIO(strCODIGO_MATERIA_PRIMA, intNUMERO_PROVEEDOR)
                                        bytTIPO_PRECIO = TiposPrecioMateriaPrimaENUM.PRECIO_DE_COMPRA_POR_PROVEEDOR

                                        decMONTO_CUADRILLERO = Decimal.MinValue
                                        dtFECHA_COSTO_CUADRILLERO = DateTime.MinValue
                                        dtFECHA_VENCE_COSTO_CUADRILLERO = DateTime.MinValue
                                        decCOSTO_CUADRILLERO = Decimal.Zero
                                        bytTIPO_COSTO_CUADRILLERO = TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE

                                    End If

                                Case TiposProductorMateriaPrimaENUM.PRODUCTOR_GENERICO

                                    ' A generic producer has no price; the amount below therefore
                                    ' becomes zero.
                                    decPRECIO_PROVEEDOR = Decimal.MinValue
                                    dtFECHA_PRECIO_PROVEEDOR = DateTime.MinValue
                                    bytTIPO_PRECIO = TiposPrecioMateriaPrimaENUM.PRECIO_DE_COMPRA_POR_PROVEEDOR_GENERICO

                                    decMONTO_CUADRILLERO = Decimal.MinValue
                                    dtFECHA_COSTO_CUADRILLERO = DateTime.MinValue
                                    decCOSTO_CUADRILLERO = Decimal.Zero
                                    bytTIPO_COSTO_CUADRILLERO = TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE

                            End Select

                            ' The amount is net times unit price: 7880 * 2.5 = 19700. A MinValue
                            ' price gives zero instead.
                            If decPRECIO_PROVEEDOR <> Decimal.MinValue Then
                                decMONTO_PROVEEDOR = decNETO * decPRECIO_PROVEEDOR
                            Else
                                decMONTO_PROVEEDOR = Decimal.Zero
                            End If

                            ' decMONTO_CUADRILLERO holds the unit cost and decCOSTO_CUADRILLERO
                            ' the total: net times unit cost, or zero when there is no cost.
                            If decMONTO_CUADRILLERO <> Decimal.MinValue Then
                                decCOSTO_CUADRILLERO = decNETO * decMONTO_CUADRILLERO
                            Else
                                decCOSTO_CUADRILLERO = Decimal.Zero
                            End If

                        Case TiposLiquidacionMateriaPrimaENUM.RINDE_SEGUN_VENTA

                            ' Settled by yield on sales, so no purchase price or crew cost is
                            ' fixed at the scale.
                            decPRECIO_PROVEEDOR = Decimal.MinValue
                            dtFECHA_PRECIO_PROVEEDOR = DateTime.MinValue
                            decMONTO_PROVEEDOR = Decimal.Zero
                            bytTIPO_PRECIO = TiposPrecioMateriaPrimaENUM.RINDE_SEGUN_VENTA_DE_PRODUCTOS_PROPIOS

                            decMONTO_CUADRILLERO = Decimal.MinValue
                            dtFECHA_COSTO_CUADRILLERO = DateTime.MinValue
                            dtFECHA_VENCE_COSTO_CUADRILLERO = DateTime.MinValue
                            decCOSTO_CUADRILLERO = Decimal.Zero
                            bytTIPO_COSTO_CUADRILLERO = TiposCostoCuadrilleroENUM.ITEM_NO_MANTIENE

                    End Select

                    '
                    ' VERIFICO
                    Dim dtFECHA As DateTime

                    ' Same date rule as the other weighings: today, or FECHA_TRABAJO when the
                    ' station asks for a ticket date.
                    If Not oConfiguracionLocalBascula.PEDIR_FECHA_TIQUE Then
                        dtFECHA = Date.Today
                    Else
                        dtFECHA = FECHA_TRABAJO
                    End If

                    ' The licence is checked against the ticket date; True leaves the method
                    ' before the INSERT.
                    If LICENCIA_VENCIDA(dtFECHA) Then
                        Exit Sub
                    End If

                    ' intREGISTRO links the purchase ticket to the initial entry, and the net is
                    ' passed in two argument positions.
                    Dim intREGISTRO_TIQUES As Integer = oTIQUES_BASCULA.INSERT(oTRANS, dtFECHA, shoNUMERO_BASCULA, intNUMERO_TIQUE, bytTIPO_PRODUCTOR, intNUMERO_PROVEEDOR, strNOMBRE_PROVEEDOR, bytTIPO_OPERADOR, strNUMERO_OPERADOR, strCODIGO_MATERIA_PRIMA, decPESO_INICIAL, decPESO_SALIDA, decPORCENTAJE_DESPERDICIO, decNETO, decNETO, dtFECHA_INICIAL, DateTime.Now, decPRECIO_PROVEEDOR, dtFECHA_PRECIO_PROVEEDOR, bytTIPO_PRECIO, strCONDUCTOR, strDOMINIO, strDOMINIO_ACOPLADO, strNUMERO_REMITO, bytTIPO_COSECHADOR, intNUMERO_CUADRILLERO, strNOMBRE_CUADRILLERO, decMONTO_PROVEEDOR, Decimal.Zero, Decimal.Zero, decMONTO_CUADRILLERO, dtFECHA_COSTO_CUADRILLERO, dtFECHA_VENCE_COSTO_CUADRILLERO, bytTIPO_COSTO_CUADRILLERO, decCOSTO_CUADRILLERO, Decimal.Zero, intREGISTRO, strOBSERVACIONES, shoNUMERO_ALMACEN, strNUMERO_LOTE, bytTIPO_CONTROL_FACTURACION)
                    oTRANS.Commit()

                    ' The closed entry leaves the grid without being read back.
                    bsRegistros.Remove(dg.CurrentRow.DataBoundItem)
                    dtRegistros.AcceptChanges()

                    ImagenesDataGridView()
                    ' Prints the new purchase ticket, identified by the registro the INSERT
                    ' returned.
                    oImprimirTique.Imprimir(intREGISTRO_TIQUES)

                End Using

            End If

            .Dispose()

        End With

    End Sub

#End Region

End Class
