Imports TelvoRo
Imports Fenix_Mensajes_Pantalla_GT

''' <summary>
''' Informes > Compra de materia prima: the purchase tickets between two dates, detailed or summed
''' up, shown in the report viewer.
''' </summary>
Public Class frmListados_movimientos_compras_materia_prima

    ''' <summary>
    ''' Name of this screen, used as the start of every error title it shows, with " &gt; Imprimir"
    ''' added for the print checks.
    ''' </summary>
    Private NOMBRE_MODULO As String = "BASCULA > LISTADOS > COMPRA DE MATERIA PRIMA"

    Private Sub frmListados_movimientos_compras_materia_prima_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Starts on the current month up to today.
        txtFecha_desde.Text = Format(New Date(Date.Today.Year, Date.Today.Month, 1), "dd/MM/yyyy")
        txtFecha_hasta.Text = Format(Date.Today, "dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Checks both dates, picks the report layout, points it at the configured database, fills its
    ''' parameters and shows it in a modal viewer; if either date is rejected, nothing else runs.
    ''' </summary>
    Private Sub cmdImprimir_Click(sender As Object, e As EventArgs) Handles cmdImprimir.Click
        Dim dDesde As Date, dHasta As Date

        ' The dates are read as the mask shows them, day first.

        If Not DateTime.TryParseExact(txtFecha_desde.Text, "dd/MM/yyyy", Nothing, Globalization.DateTimeStyles.None, dDesde) Then
            oMessageBox.MostrarError("Fecha desde incorrecta.", NOMBRE_MODULO & " > Imprimir", "", Nothing)
            txtFecha_desde.Focus()
            Exit Sub
        End If
        If Not DateTime.TryParseExact(txtFecha_hasta.Text, "dd/MM/yyyy", Nothing, Globalization.DateTimeStyles.None, dHasta) Then
            oMessageBox.MostrarError("Fecha hasta incorrecta.", NOMBRE_MODULO & " > Imprimir", "", Nothing)
            txtFecha_hasta.Focus()
            Exit Sub
        End If

        Dim RD As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Dim TITULO As String

        ' The Resumido option picks the summary layout, and anything else picks the detailed one;
        ' the title is also the viewer's caption.
        If optResumido.Checked Then
            RD = New cListados_movimientos_compras_tiques_materia_prima_por_fecha_resumido
            TITULO = "COMPRA DE MATERIA PRIMA - RESUMIDO"
        Else
            RD = New cListados_movimientos_compras_tiques_materia_prima_por_fecha_detallado
            TITULO = "COMPRA DE MATERIA PRIMA - DETALLADO"
        End If

        RD.Refresh()

        ' The report's first data source connection is pointed at the server, database and
        ' credentials held in mDB, so the report reads the same database as the rest of the
        ' program.
        RD.DataSourceConnections.Item(0).SetConnection(mDB.SERVIDOR_SET_CONECTION_CRYSTAL, mDB.NOMBRE_BASE_DATOS, mDB.INTEGRATED_SECURITY)
        RD.DataSourceConnections.Item(0).SetLogon(mDB.LOGIN_NAME_SQLSERVER, mDB.PASSWORD_SQLSERVER)

        ' Each name must match a parameter field defined in the report, which receives the company
        ' data looked up by the current REGISTRO_CUIT and the range as Date values with no time
        ' part.
        RD.SetParameterValue("NOMBRE_SOFTWARE", My.Application.Info.ProductName)
        RD.SetParameterValue("TITULO", TITULO)
        RD.SetParameterValue("NOMBRE_EMPRESA", oTABLA_CUITS.SELECT_NOMBRE(mDB.REGISTRO_CUIT))
        RD.SetParameterValue("REGISTRO_CUIT", mDB.REGISTRO_CUIT)
        RD.SetParameterValue("DIRECCION_EMPRESA", oTABLA_CUITS.SELECT_DIRECCION_EMPRESA(mDB.REGISTRO_CUIT))
        RD.SetParameterValue("CUIT_EMPRESA", oTABLA_CUITS.SELECT_CUIT(mDB.REGISTRO_CUIT))
        RD.SetParameterValue("FECHA_HASTA", dHasta)
        RD.SetParameterValue("FECHA_DESDE", dDesde)

        ' The viewer's default instance is disposed once its modal dialog closes, so the next
        ' print builds a fresh viewer.
        With frmReportesViewerTique
            .crv.ReportSource = RD
            .Text = TITULO
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selecting all on focus lets a typed date replace the whole mask instead of being inserted
    ''' into it.
    ''' </summary>
    Private Sub txtFecha_desde_GotFocus(sender As Object, e As EventArgs) Handles txtFecha_desde.GotFocus
        txtFecha_desde.SelectAll()
    End Sub

    Private Sub txtFecha_hasta_GotFocus(sender As Object, e As EventArgs) Handles txtFecha_hasta.GotFocus
        txtFecha_hasta.SelectAll()
    End Sub

    Private Sub frmListados_movimientos_compras_materia_prima_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview lets F12 print from any field.
        If e.KeyCode = Keys.F12 Then cmdImprimir_Click(sender, e)
    End Sub

End Class
