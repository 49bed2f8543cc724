''' <summary>
''' Asks the reason for voiding a ticket or restoring it (first weighings, purchase tickets and
''' internal tickets). The caller reads CANCELADO and txtObservaciones once the dialog closes.
''' </summary>
Public Class frmMovimientos_tiques_bascula_anular

    ''' <summary>
    ''' Starts True, so any close other than Aceptar reads as cancelled.
    ''' </summary>
    Public CANCELADO As Boolean = True

    Private Sub cmdCancelar_Click(sender As Object, e As EventArgs) Handles cmdCancelar.Click
        CANCELADO = True
        Me.Close()
    End Sub

    Private Sub cmdAceptar_Click(sender As Object, e As EventArgs) Handles cmdAceptar.Click
        CANCELADO = False
        Me.Close()
    End Sub

End Class
