''' <summary>
''' Dialog that lets the caller read back a chosen grid row: CANCELADO stays True unless Aceptar or
''' F12 runs with a current row, which stores that row's dgcRegistro cell in PARAMETRO_REGISTRO as
''' an Integer.
''' </summary>
Public Class frmBuscar_tiques_bascula2
    Public CANCELADO As Boolean = True
    Public PARAMETRO_REGISTRO As Integer

    Private Sub cmdAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAceptar.Click
        ' With no current row, the form stays open and CANCELADO keeps its previous value.
        If dg.CurrentRow Is Nothing Then Exit Sub
        CANCELADO = False
        PARAMETRO_REGISTRO = CInt(dg.CurrentRow.Cells("dgcRegistro").Value)
        Me.Close()
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

    Private Sub frmBuscar_tiques_neto2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F12 Then
            ' F12 goes through the same Aceptar path, including its no-row check.
            cmdAceptar_Click(sender, e)
        End If
    End Sub
End Class
