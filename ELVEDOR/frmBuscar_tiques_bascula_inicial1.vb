' Collects search criteria for initial weighbridge tickets: date range, driver, domain and trailer
' domain text, and annulled/active checkboxes. On accept it checks the dates and builds SQL_WHERE,
' a condition fragment with no leading WHERE, then sets CANCELADO to False and closes. The caller
' reads CANCELADO and SQL_WHERE after ShowDialog returns. It also fills the LIKE parameters named
' in the fragment. F12 on the form runs the same accept path.
Imports TelvoRo
Imports TelvoRo.mTiposGeneral

Public Class frmBuscar_tiques_bascula_inicial1
    Public CANCELADO As Boolean = True
    Public SQL_WHERE As String = ""

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click

        ' "  /  /" is the blank mask text, so an empty date field is skipped rather than rejected.
        If txtFecha_desde.Text <> "  /  /" Then
            If Not DateTime.TryParse(txtFecha_desde.Text, Nothing) Then
                MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtFecha_desde.Focus()
                Exit Sub
            End If
        End If

        If txtFecha_hasta.Text <> "  /  /" Then
            If Not DateTime.TryParse(txtFecha_hasta.Text, Nothing) Then
                MessageBox.Show("Fecha incorrecta.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtFecha_hasta.Focus()
                Exit Sub
            End If
        End If

        ' Reset so that a second accept on the same instance does not keep earlier clauses.
        SQL_WHERE = ""

        If IsDate(txtFecha_desde.Text) Then
            ' Dates go out as yyyyMMdd text, so a date parsed as 5 March 2024 becomes '20240305'.
            SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA_INICIAL.FECHA >= '" & DateTime.Parse(txtFecha_desde.Text).ToString("yyyyMMdd") & "'"
        End If
        If IsDate(txtFecha_hasta.Text) Then
            SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA_INICIAL.FECHA <= '" & DateTime.Parse(txtFecha_hasta.Text).ToString("yyyyMMdd") & "'"
        End If

        ' The caller gives @CONDUCTOR, @DOMINIO and @DOMINIO_ACOPLADO the typed text between % signs.
        If txtConductor.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA_INICIAL.CONDUCTOR LIKE @CONDUCTOR"
        If txtDominio.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA_INICIAL.DOMINIO LIKE @DOMINIO"
        If txtDominio_acoplado.Text <> "" Then SQL_WHERE = SQL_WHERE & " AND TIQUES_BASCULA_INICIAL.DOMINIO_ACOPLADO LIKE @DOMINIO_ACOPLADO"

        ' When both boxes are checked, no clause is added. If only Anulado is checked, the clause
        ' reduces to ANULADO = 1. If both are cleared, both branches are 1 = 0 and no row matches.
        If Not chkAnulado.Checked Or Not chkActivo.Checked Then
            SQL_WHERE = SQL_WHERE & " AND (TIQUES_BASCULA_INICIAL.ANULADO = 1 AND " & IIf(chkAnulado.Checked, "1 = 1", "1 = 0").ToString & " OR TIQUES_BASCULA_INICIAL.ANULADO = 0 AND " & IIf(chkActivo.Checked, "1 = 1", "1 = 0").ToString & ")"
        End If

        If SQL_WHERE <> "" Then
            ' Every clause begins with " AND ", which is five characters. Dropping them leaves a
            ' fragment that starts directly with a condition.
            SQL_WHERE = SQL_WHERE.Substring(5)
        Else
            ' With no criteria, the mCONSTANTES constant is returned instead, so SQL_WHERE is
            ' never empty after accept.
            SQL_WHERE = mCONSTANTES.CONST_FILTRO_NULO
        End If


        ' CANCELADO starts as True and is cleared only here, so closing the form any other way
        ' counts as a cancel.
        CANCELADO = False
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub
    Private Sub txtFecha_desde_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_desde.KeyPress
        KeyPressed(e, KeyPressedENUM.ENT)
    End Sub

    Private Sub txtFecha_hasta_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFecha_hasta.KeyPress
        KeyPressed(e, KeyPressedENUM.ENT)
    End Sub

    Private Sub frmBuscar_ventas_factura1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F12
                cmdAceptar_Click(sender, e)
        End Select
    End Sub


    Private Sub txtConductor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConductor.KeyPress
        KeyPressed(e, KeyPressedENUM.PRV)
    End Sub


    Private Sub txtDominio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio.KeyPress
        KeyPressed(e, KeyPressedENUM.PRV)
    End Sub
    Private Sub txtDominio_acoplado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDominio_acoplado.KeyPress
        KeyPressed(e, KeyPressedENUM.PRV)
    End Sub

End Class
