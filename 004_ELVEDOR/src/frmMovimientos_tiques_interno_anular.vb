''' <summary>
''' Asks the reason for voiding a first weighing (frmMovimientos_basucla_pesaje_inicial). The caller
''' reads CANCELADO and txtObservaciones after the form is hidden.
''' </summary>
Public Class frmMovimientos_tiques_interno_anular

    ''' <summary>
    ''' Starts True, so any close other than Aceptar reads as cancelled.
    ''' </summary>
    Public CANCELADO As Boolean = True

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Hide()
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        CANCELADO = False
        Me.Hide()
    End Sub

End Class
