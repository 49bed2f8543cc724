' Main MDI menu window for the weighing-scale application. The constructor hides the exit-ticket
' button depending on the logged-in user. Load fills the title and status bar from the local scale
' configuration and database lookups. Each menu handler opens its child form only after
' oSeguridad.INGRESO approves the current user for a module, section and option. The
' initial-weighing entry also requires a scale number and asks for it through the parameters
' dialog when none is set.
Imports AlnoNor
Imports TelvoRo
Public Class frmMenu
    Public Sub New()
        InitializeComponent()

        ' And binds tighter than Or, so the button is hidden when the upper-cased user matches
        ' none of the three operators, or when the user is exactly "SUPERVISOR". For example,
        ' "operador_b" keeps it visible.
        If mDB.USUARIO.ToUpper <> "OPERADOR_A" And mDB.USUARIO.ToUpper <> "OPERADOR_B" And mDB.USUARIO.ToUpper <> "OPERADOR_C" Or mDB.USUARIO = "SUPERVISOR" Then
            TiquesSalidaToolStripButton2.Visible = False
            TiquesSalidaToolStripSeparator1.Visible = False
        End If
    End Sub

    Private Sub frmMenu_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "Básculas - " & Application.ProductName & " - " & Application.ProductVersion

        Me.NombreBaseDatosToolStripStatusLabel2.Text = ZenlaNix.oConfiguracionLocalBascula.SERVIDOR_SQLSERVER & "\" & ZenlaNix.oConfiguracionLocalBascula.INSTANCIA_SQLSERVER & " (" & ZenlaNix.oConfiguracionLocalBascula.NOMBRE_BASE_DATOS & ")"
        ' Pads the version number to six digits, so 123 shows as "000123".
        Me.VersionBaseDatosToolStripStatusLabel3.Text = "VER: " & Format(TelvoRo.oVERSION.SELECT_VERSION(), "000000")
        Me.EmpresaToolStripStatusLabel.Text = TelvoRo.oTABLA_CUITS.SELECT_NOMBRE(TelvoRo.mDB.REGISTRO_CUIT)
        Me.UsuarioToolStripStatusLabel.Text = TelvoRo.mDB.USUARIO
    End Sub

    Private Sub ParametrosToolStripDropDownButton1_Click(sender As Object, e As EventArgs) Handles ParametrosToolStripDropDownButton1.Click
        ' The default instance is shown modally, then disposed, so the next click gets a fresh
        ' form.
        With frmParametros_numero_bascula
            .ShowDialog()
            .Dispose()
        End With
    End Sub

    Private Sub SalirToolStripButton1_Click(sender As Object, e As EventArgs) Handles SalirToolStripButton1.Click
        Me.Close()
    End Sub

    Private Sub CompraDeMateriaPrimaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CompraDeMateriaPrimaToolStripMenuItem.Click
        If oSeguridad.INGRESO(mDB.USUARIO, "BASCULA", "LISTADOS", "LISTADO DE TIQUES DE BASCULA POR MATERIA PRIMA") Then
            With frmListados_movimientos_compras_materia_prima
                ' Makes the form a child of this MDI window. Focus brings an already open instance
                ' to the front.
                .MdiParent = Me
                .Show()
                .Focus()
            End With
        End If
    End Sub

    Private Sub TiquesInternosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TiquesInternosToolStripMenuItem.Click
        If oSeguridad.INGRESO(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then
            With frmMovimientos_tiques_internos
                .MdiParent = Me
                .Show()
                .Focus()
            End With
        End If
    End Sub

    Private Sub TiquesDeCompraToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TiquesDeCompraToolStripMenuItem1.Click
        ' Uses the same permission option as internal tickets, so one grant opens both ticket
        ' forms.
        If oSeguridad.INGRESO(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "TIQUES DE BASCULA") Then
            With frmMovimientos_tiques_bascula_salidas
                .MdiParent = Me
                .Show()
                .Focus()
            End With
        End If
    End Sub

    Private Sub TiquesBasculaInicialToolStripButton2_Click(sender As Object, e As EventArgs) Handles TiquesBasculaInicialToolStripButton2.Click
        If oSeguridad.INGRESO(mDB.USUARIO, "BASCULA", "MOVIMIENTOS", "ENTRADA DE MATERIA PRIMA") Then
            ' Short.MinValue means no scale number is configured for this station.
            If ZenlaNix.oConfiguracionLocalBascula.NUMERO_BASCULA = Short.MinValue Then
                MessageBox.Show("A continuación indique el número de báscula de este puesto.", "ATENCION", MessageBoxButtons.OK, MessageBoxIcon.Information)
                With frmParametros_numero_bascula
                    .ShowDialog()
                    .Dispose()
                End With
            End If

            ' Checked again because the dialog may close without a number being set, and in that
            ' case the weighing form does not open.
            If ZenlaNix.oConfiguracionLocalBascula.NUMERO_BASCULA <> Short.MinValue Then
                With frmMovimientos_basucla_pesaje_inicial
                    .MdiParent = Me
                    .Show()
                    .Focus()
                End With
            End If
        End If
    End Sub

End Class
